Option Explicit On : Option Strict Off

Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

Imports Jallavik.Framework.NetSpell.SpellChecker
Imports Jallavik.Framework.NetSpell.SpellChecker.Dictionary

Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Converters
Imports Jallavik.Framework.Data.Sql

#Region "Usings"

Imports System.ComponentModel
Imports System.Web
Imports MyDownloader.App
Imports Jallavik.Framework.AutoUpdater
Imports Jallavik.Framework.UI.EasyRender
Imports MyDownloader.Core.Extensions
Imports MyDownloader.Core.UI
Imports MyDownloader.Extension.Protocols
Imports MyDownloader.Extension.PersistedList

#End Region

Namespace Jallavik.Framework.App

''' <summary>
''' Class that serves as a representational base class for applications
''' </summary>
''' <remarks></remarks>
Public MustInherit Class BaseApp
    Implements MyDownloader.App.IApp, IDisposable

#Region "Delegati"

#End Region

#Region "Variabili"

    Public Shared DesignMode As Boolean = True
    ''' <summary>
    ''' Internal reference to current instance of app
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared cCurrent As BaseApp
    ''' <summary>
    ''' Internal reference to localization data
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared dicResources As Dictionary(Of Assembly, Resources.ResourceManager)
    ''' <summary>
    ''' Internal reference to UI culture
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared cUICulture As System.Globalization.CultureInfo

#End Region

#Region "Direttive, agenti"

#End Region

#Region "Proprietà calcolate"

    ''' <summary>
    ''' Property that serves as a reference to application's current instance
    ''' </summary>
    ''' <value>Helper to current product's instance class of type BaseApp</value>
    ''' <returns>Current product instance of inherithed application</returns>
    ''' <remarks>Note: must have at least one constructor</remarks>
    ''' <summary>True once the program's application object exists (Current would not throw).</summary>
    Public Shared ReadOnly Property IsAvailable() As Boolean
        Get
            Return cCurrent IsNot Nothing
        End Get
    End Property

    Public Shared ReadOnly Property Current() As BaseApp
        Get
            ' In this class cCurrent is assigned only by Current(Type). Until that overload has
            ' run, this throws.
            If cCurrent Is Nothing Then
                Throw New Exception("BaseApp.Current cannot be nothing")
            Else
                Return cCurrent
            End If
        End Get
    End Property

    ''' <summary>
    ''' Property that serves as a reference to application's current instance
    ''' </summary>
    ''' <value>Helper to current product's instance class of type BaseApp and inherithed class pointed by parameter t's of type System.Type</value>
    ''' <returns>Current product instance of inherithed application</returns>
    ''' <remarks>Note: must have at least one constructor</remarks>
    Public Shared ReadOnly Property Current(ByVal t As System.Type) As BaseApp
        Get
            ' An instance is created only when t derives directly from BaseApp, so a class two
            ' levels down is never created here. Both conditions are evaluated with And, so t must
            ' not be Nothing even when an instance exists. Activator.CreateInstance needs a public
            ' parameterless constructor on t.
            If cCurrent Is Nothing And t.BaseType Is GetType(BaseApp) Then
                cCurrent = CType(System.Activator.CreateInstance(t), BaseApp)
            End If
            ' The existing instance is returned even when t names a different class.
            Return cCurrent
        End Get
    End Property

    ''' <summary>
    ''' Returns fully qualified path to file with help
    ''' </summary>
    ''' <value></value>
    ''' <returns>Fully qualified path to file with help. When is not set, empty string is returned</returns>
    ''' <remarks>Value from application's path, in resource folder</remarks>
    Public Shared ReadOnly Property HelpFile() As String
        Get
            ' GetString is called from this class, so the help file name is looked up in this
            ' framework's resources, with "Help.chm" as the fallback name.
            Return Path.Combine(My.Application.Info.DirectoryPath, "Resources", "Help", GetString("Help.chm"))
        End Get
    End Property

    Private Shared sRegistryKeyName As String = String.Empty
    ''' <summary>
    ''' Returns the base registry key associated with the application
    ''' </summary>
    ''' <returns>Registry path of the parent key</returns>
    ''' <remarks>HKEY_CURRENT_USER\Software\CompanyName\ProductName</remarks>
    Public Shared ReadOnly Property RegistryKeyName() As String
        Get
            ' Built once from the assembly's CompanyName and ProductName, as
            ' HKEY_CURRENT_USER\Software\CompanyName\ProductName PRO. Localisation and
            ' DpiAwareness both read under this key.
            If String.IsNullOrEmpty(sRegistryKeyName) Then
                Dim sb As New Text.StringBuilder("HKEY_CURRENT_USER\Software\")
                sb.Append(My.Application.Info.CompanyName)
                sb.Append("\")
                sb.Append(My.Application.Info.ProductName)
                sb.Append(" PRO")
                sRegistryKeyName = sb.ToString
            End If
            Return sRegistryKeyName
        End Get
    End Property

    ''' <summary>
    ''' "*" means the registry has not been read yet. An empty string means no localisation is
    ''' selected.
    ''' </summary>
    Private Shared sLocalisation As String = "*"
    ''' <summary>
    ''' Localisation property
    ''' </summary>
    ''' <value>The string value to set to Localisation (We convert back to a string and we got)</value>
    ''' <returns>The current localization or an empty sting when no localization is selected or based on byref parameter</returns>
    ''' <remarks>All localized resources could be referes as Namespace.Resources.Localisation.Key</remarks>
    Public Shared Property Localisation() As String
        Get
            If sLocalisation = "*" Then
                Try
                    ' A missing value returns the String.Empty default and a missing key returns
                    ' Nothing. Either case, or a registry error, leaves an empty localisation, and
                    ' the registry is not read again.
                    Dim obj As Object = Registry.GetValue(RegistryKeyName, "Localisation", String.Empty)
                    If obj IsNot Nothing Then
                        sLocalisation = obj.ToString
                    Else
                        sLocalisation = String.Empty
                    End If
                Catch ex As Exception
                    sLocalisation = String.Empty
                End Try
            End If
            Return sLocalisation
        End Get
        Set(ByVal Value As String)
            ' Assigning the current value does nothing. UICulture is cleared so the next read
            ' rebuilds it from the new value. Assigning "*" stores and saves an empty string, so
            ' it does not cause a new registry read.
            If sLocalisation <> Value Then
                sLocalisation = Value
                UICulture = Nothing
                If sLocalisation = "*" Then sLocalisation = String.Empty
                Try
                    ' Write errors are ignored, so the new value may last only for this run.
                    Registry.SetValue(RegistryKeyName, "Localisation", sLocalisation)
                Catch ex As Exception
                    'Avoid errors
                End Try
            End If
        End Set
    End Property

    Private Shared iDpiAwareness As Integer = -1
    ''' <summary>
    ''' DPI awareness mode of the application
    ''' </summary>
    ''' <value></value>
    ''' <returns>Current value of DpiAwareness. DpiUnaware by default</returns>
    ''' <remarks>All avalu could be:
    ''' DpiUnaware=0
    ''' DpiAware=1
    ''' DpiUnawareGdiScaled=2
    ''' </remarks>
    Public Shared ReadOnly Property DpiAwareness() As Integer
        Get
            ' -1 means not read yet, and the value is read once per process. The registry is read
            ' only on Windows 8.1 (6.3) and later; older systems always get 0.
            If iDpiAwareness < 0 Then
                If Environment.OSVersion.Version.Major >= 10 OrElse (Environment.OSVersion.Version.Major = 6 And _
                    Environment.OSVersion.Version.Minor >= 3) Then
                    Dim obj As Object = Registry.GetValue(RegistryKeyName, "DpiAwareness", 0)
                    If obj IsNot Nothing AndAlso IsNumeric(obj) Then
                        Dim i As Integer = CInt(obj)
                        ' Out-of-range or non-numeric registry values fall back to 0, e.g. 5 gives
                        ' 0.
                        iDpiAwareness = If(i < 0 Or i > 2, 0, i)
                    Else
                        iDpiAwareness = 0
                    End If
                Else 'un XP per esempio
                    iDpiAwareness = 0
                End If
            End If
            Return iDpiAwareness
        End Get
    End Property

    ''' <summary>
    ''' Local reference to Localization's UI Culture
    ''' </summary>
    ''' <value></value>
    ''' <returns>Current UI Culture</returns>
    ''' <remarks></remarks>
    Public Shared Property UICulture() As System.Globalization.CultureInfo
        Get
            If cUICulture Is Nothing Then
                Try
                    ' Names .NET does not recognise throw, and the culture falls back to "it".
                    cUICulture = System.Globalization.CultureInfo.CreateSpecificCulture(Localisation)
                Catch ex As Exception
                    cUICulture = System.Globalization.CultureInfo.CreateSpecificCulture("it")
                End Try
            End If
            Return cUICulture
        End Get
        Protected Set(ByVal Value As System.Globalization.CultureInfo)
            cUICulture = Value
        End Set
    End Property

#End Region

#Region "Funzioni condivise"

    ''' <summary>
    ''' Open Url in default browser
    ''' </summary>
    ''' <param name="sURL">Url to be open</param>
    ''' <returns>True or false on base of success</returns>
    ''' <remarks></remarks>
    Public Shared Function OpenURL(ByVal sURL As String) As Boolean
        Dim result As Boolean = True
        Try
            ' On .NET Framework, Process.Start with a URL opens it with the shell's default
            ' handler. The catch uses Current, so Current must be set before calling.
            Diagnostics.Process.Start(sURL)
        Catch ex As Exception
            Current.GlobalLogger.Append(ex)
            Current.EventMan.Generate(ex)
            result = False
        End Try
        Return result
    End Function

    Public Shared Sub ForcedShowForm(ByVal frm As Form)
        Try
            If frm IsNot Nothing Then
                frm.Show()
                ' A minimized form is restored before it is brought forward. A Nothing form is
                ' ignored.
                If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
                frm.BringToFront()
            End If
        Catch ex As Exception
            Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Function used to return a localized form of a resource indentified by a key
    ''' </summary>
    ''' <param name="asm">Assembly</param>
    ''' <param name="sName">Name of resource</param>
    ''' <param name="sDefault">Default value to return</param>
    ''' <returns>Returns the value for the resource localized in the current culture. Returns the code of resource when it isn't found</returns>
    ''' <remarks>When culture is not supported, returns to default provided</remarks>
    Public Shared Function GetString(ByVal asm As Assembly, ByVal sName As String, ByVal sDefault As String) As String
        ' When no default is given, the key itself is the fallback, both on error and when the
        ' resource lacks the key.
        Dim sStringa As String = If(String.IsNullOrEmpty(sDefault), sName, sDefault)
        Try
            Dim rm As Resources.ResourceManager = Nothing
            ' Nothing means this framework's own assembly.
            If asm Is Nothing Then asm = Assembly.GetExecutingAssembly
            If dicResources Is Nothing Then dicResources = New Dictionary(Of Assembly, Resources.ResourceManager)(15)
            ' One ResourceManager per assembly is cached for the process. The culture is passed on
            ' each call, so a language change needs no cache reset.
            If Not dicResources.TryGetValue(asm, rm) Then
                ' The base name is AssemblyDescription plus ".Localisation". An assembly with no
                ' description is never cached, so each call reads the attribute again and returns
                ' the fallback.
                Dim aa As AssemblyDescriptionAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyDescriptionAttribute)), AssemblyDescriptionAttribute)
                'Se è in debug Description è Jallavik.Framework.Ariadne
                'quando diventa pubblica Description sarà per esempio Ariadne
                'sia per debug che per release
                If Not String.IsNullOrEmpty(aa.Description) Then
                    Dim sRes As String = aa.Description & ".Localisation"
                    rm = New Resources.ResourceManager(sRes, asm)
                    If rm IsNot Nothing Then
                        dicResources.Add(asm, rm)
                    End If
                End If
            End If
            If rm IsNot Nothing Then
                ' A missing key returns Nothing, which the Finally replaces. A missing resource
                ' set throws and takes the catch.
                sStringa = rm.GetString(sName, UICulture)
            End If
        Catch ex As Exception
            sStringa = If(String.IsNullOrEmpty(sDefault), sName, sDefault)
        Finally
            If sStringa Is Nothing Then _
              sStringa = If(String.IsNullOrEmpty(sDefault), sName, sDefault)
        End Try
        Return sStringa
    End Function

    Public Shared Function GetResource(ByVal asm As Assembly, ByVal sName As String) As Object
        Dim obj As Object = Nothing
        Try
            Dim rm As Resources.ResourceManager = Nothing
            If asm Is Nothing Then asm = Assembly.GetExecutingAssembly
            If dicResources Is Nothing Then dicResources = New Dictionary(Of Assembly, Resources.ResourceManager)(15)
            ' This uses the same cache and naming rule as GetString. GetObject without a culture
            ' uses the thread's current UI culture, not UICulture.
            If Not dicResources.TryGetValue(asm, rm) Then
                Dim aa As AssemblyDescriptionAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyDescriptionAttribute)), AssemblyDescriptionAttribute)
                'Se è in debug Description è Jallavik.Framework.Ariadne
                'quando diventa pubblica Description sarà per esempio Ariadne
                'sia per debug che per release
                If Not String.IsNullOrEmpty(aa.Description) Then
                    Dim sRes As String = aa.Description & ".Localisation"
                    rm = New Resources.ResourceManager(sRes, asm)
                    If rm IsNot Nothing Then
                        dicResources.Add(asm, rm)
                    End If
                End If
            End If
            If rm IsNot Nothing Then
                obj = rm.GetObject(sName)
            End If
        Catch ex As Exception
            obj = Nothing
        End Try
        Return obj
    End Function

    ''' <summary>
    ''' A file name proposed in the save dialogs (005's exports): the base name, the separator and
    ''' today's date, without characters that a file name cannot hold.
    ''' </summary>
    Public Shared Function GetDefaultFileName(ByVal sBase As String, ByVal sSeparator As String) As String
        Dim sName As String = String.Concat(sBase, sSeparator, Date.Today.ToString("yyyy-MM-dd"))
        For Each c As Char In System.IO.Path.GetInvalidFileNameChars()
            sName = sName.Replace(c, "_"c)
        Next
        Return sName
    End Function

    ''' <summary>
    ''' Function used to return a localized form of a resource indentified by a key
    ''' </summary>
    ''' <param name="sName">Name of resource</param>
    ''' <returns>Returns the value for the resource localized in the current culture. Returns the code of resource when it isn't found</returns>
    ''' <remarks></remarks>
    Public Shared Function GetString(ByVal sName As String) As String
        ' GetCallingAssembly gives the assembly that called this overload, so the caller's own
        ' Localisation resources are searched. Calling it from another helper would change which
        ' assembly is used. The same holds for the other overloads that use GetCallingAssembly.
        Return GetString(System.Reflection.Assembly.GetCallingAssembly, sName, String.Empty)
    End Function

    ''' <summary>
    ''' Function used to return a localized form of a resource indentified by a key
    ''' </summary>
    ''' <param name="asm">Assembly</param>
    ''' <param name="sName">Name of resource</param>
    ''' <returns>Returns the value for the resource localized in the current culture. Returns the code of resource when it isn't found</returns>
    ''' <remarks></remarks>
    Public Shared Function GetString(ByVal asm As Assembly, ByVal sName As String) As String
        Return GetString(asm, sName, String.Empty)
    End Function

    ''' <summary>
    ''' Function used to return a localized form of a resource indentified by a key
    ''' </summary>
    ''' <param name="sName">Name of resource</param>
    ''' <param name="sDefault">Default value to return</param>
    ''' <returns>Returns the value for the resource localized in the current culture. Returns the code of resource when it isn't found</returns>
    ''' <remarks></remarks>
    Public Shared Function GetString(ByVal sName As String, ByVal sDefault As String) As String
        Return GetString(Reflection.Assembly.GetCallingAssembly, sName, sDefault)
    End Function

    ''' <summary>
    ''' Function used to return a localized form of a resource indentified by a key
    ''' </summary>
    ''' <param name="sName">Name of resource. This resource is supposed to be a format string</param>
    ''' <returns>Returns the value for the resource localized in the current culture. Returns the code of resource when it isn't found</returns>
    ''' <remarks></remarks>
    Public Shared Function GetStringFormat(ByVal sName As String, ByVal ParamArray args() As Object) As String
        Return String.Format(GetString(System.Reflection.Assembly.GetCallingAssembly, sName), args)
    End Function

    ''' <summary>
    ''' Function used to return a localized form of a resource indentified by a key
    ''' </summary>
    ''' <param name="sName">Name of string resource. This resource is supposed to be a format string</param>
    ''' <returns>Returns the value for the resource localized in the current culture. Returns the code of resource when it isn't found</returns>
    ''' <remarks></remarks>
    Public Shared Function GetResource(ByVal sName As String) As Object
        Return GetResource(Reflection.Assembly.GetCallingAssembly, sName)
    End Function

    ''' <summary>
    ''' Function used to return a localized form of a resource indentified by a key
    ''' </summary>
    ''' <typeparam name="T">Type of resource to localize</typeparam>
    ''' <param name="sName">Name of resource</param>
    ''' <returns>Returns the value for the resource localized in the current culture. Returns the code of resource when it isn't found</returns>
    ''' <remarks>
    ''' Supported types:
    ''' System.Data.DataSet
    ''' </remarks>
    Public Shared Function GetResource(Of T)(ByVal sName As String) As T
        Return GetResource(Of T)(System.Reflection.Assembly.GetCallingAssembly, sName)
    End Function

    ''' <summary>
    ''' Function used to return a localized form of a resource indentified by a key
    ''' </summary>
    ''' <typeparam name="T">Type of resource to localize</typeparam>
    ''' <param name="asm">Assembly</param>
    ''' <param name="sName">Name of resource</param>
    ''' <returns>Returns the value for the resource localized in the current culture. Returns the code of resource when it isn't found</returns>
    ''' <remarks>
    ''' Supported types:
    ''' System.Data.DataSet
    ''' </remarks>
    Public Shared Function GetResource(Of T)(ByVal asm As Assembly, ByVal sName As String) As T
        Dim tType As Type = GetType(T)

        Dim obj As Object = Nothing
        Try
            If tType Is GetType(DataSet) Then
                ' A DataSet is stored as XML text in a string resource. A result equal to sName
                ' means the key was not found, so no DataSet is built and Nothing is returned.
                Dim sXmlDs As String = GetString(asm, sName)
                If Not String.IsNullOrEmpty(sXmlDs) AndAlso sXmlDs <> sName Then
                    obj = New DataSet
                    Using sr As StringReader = New StringReader(sXmlDs)
                        CType(obj, DataSet).ReadXml(sr)
                    End Using
                    ' A culture's data set holds the tables it translates: the others are the neutral data set's.
                    Dim sXmlNeutral As String = dicResources(asm).GetResourceSet(System.Globalization.CultureInfo.InvariantCulture, True, False).GetString(sName)
                    If Not String.IsNullOrEmpty(sXmlNeutral) AndAlso sXmlNeutral <> sXmlDs Then
                        Dim dsNeutral As New DataSet
                        Using sr As StringReader = New StringReader(sXmlNeutral)
                            dsNeutral.ReadXml(sr)
                        End Using
                        For Each dt As DataTable In dsNeutral.Tables
                            If Not CType(obj, DataSet).Tables.Contains(dt.TableName) Then CType(obj, DataSet).Merge(dt)
                        Next
                    End If
                End If
            Else
                obj = GetResource(asm, sName)
            End If
        Catch ex As Exception
            obj = Nothing
        End Try
        ' For a value type T, a missing resource gives the default value of T.
        Return CType(obj, T)
    End Function

    ''' <summary>
    ''' Returns the not null value of a variable, it is a proxy function for Microsoft.VisualBasic.Strings.IIf function
    ''' </summary>
    ''' <typeparam name="T">Type of checked parameters</typeparam>
    ''' <param name="Value">Variable to check for null value</param>
    ''' <param name="DefaultValue">Value if variable cannot be formatted</param>
    ''' <returns>Returns Value if not null and not empty, else DefaultValue</returns>
    ''' <remarks>Generics</remarks>
    Public Shared Function NotNull(Of T)(ByVal Value As T, ByVal DefaultValue As T) As T
        ' DBNull.Value counts as null, so database fields can be passed directly.
        Return CType(If((Value Is Nothing OrElse IsDBNull(Value)), DefaultValue, Value), T)
    End Function

    ''' <summary>
    ''' Returns a bool value that is true id variable is null or DBNull
    ''' </summary>
    ''' <typeparam name="T">Type of checked parameters</typeparam>
    ''' <param name="Value">Variable to check for null value</param>
    ''' <returns>True is variable is null or DBNull, else False</returns>
    ''' <remarks>Generics</remarks>
    Public Shared Function IsNull(Of T)(ByVal Value As T) As Boolean
        Return (Value Is Nothing OrElse IsDBNull(Value))
    End Function

    ''' <summary>
    ''' Replaces HTML entiry for some common character in a string
    ''' </summary>
    ''' <param name="sSource">String to parse</param>
    ''' <returns>Converted string</returns>
    ''' <remarks>
    ''' Replacing is made for:
    ''' "&" ->  &amp;
    ''' """ ->  &quot;
    ''' "'" ->  &apos;
    ''' "<" ->  &lt;
    ''' ">" ->  &gt;
    ''' </remarks>
    Public Shared Function ReplaceHTMLEntities(ByVal sSource As String) As String
        ' A Nothing source throws inside the Try and comes back as Nothing.
        Dim sDestination As String = sSource
        Try
            ' & must be replaced first, or the entities added below would be escaped again into
            ' &amp;lt; and similar. For example "a<b & c" becomes "a&lt;b &amp; c".
            If sDestination.Contains("&") Then sDestination = sDestination.Replace("&", "&amp;")
            If sDestination.Contains("""") Then sDestination = sDestination.Replace("""", "&quot;")
            If sDestination.Contains("'") Then sDestination = sDestination.Replace("'", "&apos;")
            If sDestination.Contains("<") Then sDestination = sDestination.Replace("<", "&lt;")
            If sDestination.Contains(">") Then sDestination = sDestination.Replace(">", "&gt;")
        Catch ex As Exception
        End Try
        Return sDestination
    End Function

#End Region

#Region "Funzioni"

    ''' <summary>
    ''' Function used to show Localix datasource
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function ShowDataSet() As Jallavik.Framework.UI.frmEditorRisorse
        Return ShowDataSet(Current.LocaleDataSet, True, False)
    End Function

    ''' <summary>
    ''' Function used to show Localix datasource
    ''' </summary>
    ''' <param name="ds">The Dataset to be edited by Localix</param>
    ''' <remarks></remarks>
    Public Shared Function ShowDataSet(ByVal ds As DataSet) As Jallavik.Framework.UI.frmEditorRisorse
        Return ShowDataSet(ds, True, False)
    End Function

    ''' <summary>
    ''' Function used to show Localix datasource
    ''' </summary>
    ''' <param name="ds">The Dataset to be edited by Localix</param>
    ''' <param name="boShow">When true executes also the show of the frmEditorRisorse, else simply defines the DataSource reference</param>
    ''' <remarks></remarks>
    Public Shared Function ShowDataSet(ByVal ds As DataSet, ByVal boShow As Boolean) As Jallavik.Framework.UI.frmEditorRisorse
        Return ShowDataSet(ds, boShow, False)
    End Function

    ''' <summary>
    ''' Function used to show Localix datasource
    ''' </summary>
    ''' <param name="ds">The Dataset to be edited by Localix</param>
    ''' <param name="boShow">When true executes also the show of the frmEditorRisorse, else simply defines the DataSource reference</param>
    ''' <param name="boModal">When true shows the frmEditorRisorse.ShowDialog, else executes the show of the frmEditorRisorse</param>
    ''' <remarks></remarks>
    Public Shared Function ShowDataSet(ByVal ds As DataSet, ByVal boShow As Boolean, ByVal boModal As Boolean) As Jallavik.Framework.UI.frmEditorRisorse
        ' The editor is returned even when it is not shown. With boModal, the call returns only
        ' after the dialog closes.
        Dim objEdit As New Jallavik.Framework.UI.frmEditorRisorse
        objEdit.DataSource = ds
        If boShow Then
            If boModal Then
                objEdit.ShowDialog()
            Else
                objEdit.Show()
            End If
        End If
        Return objEdit
    End Function

    ''' <summary>
    ''' Metodo che forza un font di sistema sia di default che nei controlli del Form sui quali vengono riscontrate
    ''' proprietà che restituiscano i nomi di font non gradevoli, come Tahoma e/o Microsoft Sans Serif (compresi i clone che includono in label
    ''' testuali quali Tahoma Condensed o sinonimi)
    ''' </summary>
    ''' <returns>Restituisce il numero di controlli contenitori sostituiti con SystemFonts.MessageBoxFont oppure -1 se qualche controllo ha lanciato eccezzione</returns>
    ''' <remarks>
    ''' Viene impostato SystemFonts.MessageBoxFont perchè così facendo i carattesi sono più leggibili; infatti alcuni noti visualizzati con Tahoma non sono chiari come quelli
    ''' mostrati col MessageBoxFont.
    ''' </remarks>
    Public Shared Function FixDefaultFont(ByVal ctrls As Control.ControlCollection) As Integer
        ' Returns the number of controls whose font was replaced, nested ones included, or -1 if
        ' any control threw.
        Dim i As Integer = 0
        Try
            If ctrls IsNot Nothing AndAlso ctrls.Count > 0 Then
                Dim enumCtrls As IEnumerator = ctrls.GetEnumerator
                Dim ctrl As Control
                Do While enumCtrls.MoveNext
                    ctrl = CType(enumCtrls.Current, Control)
                    'Alcuni controlli non hanno bisogno di essere modificati
                    Dim boModifica As Boolean = (Not TypeOf ctrl Is ToolStrip)
                    ' On OS major versions above 5, Verdana is replaced too.
                    If Environment.OSVersion.Version.Major > 5 Then
                        boModifica = boModifica And ((ctrl.Font.Name = "Tahoma") Or (ctrl.Font.Name = "Microsoft Sans Serif") Or (ctrl.Font.Name = "Verdana"))
                    Else
                        boModifica = boModifica And ((ctrl.Font.Name = "Tahoma") Or (ctrl.Font.Name = "Microsoft Sans Serif"))
                    End If
                    If boModifica Then
                        'Proviamo a gestire correttamente il problema impostando il font ottimale per quell'OS
                        Dim f As Font = SystemFonts.MessageBoxFont
                        Dim sngDefault As Single = 8.25!
                        If f.Style <> ctrl.Font.Style Or sngDefault <> ctrl.Font.Size Then
                            Dim size As Single = f.Size
                            If sngDefault <> ctrl.Font.Size Then
                                ' This keeps the control's size relative to 8.25 points, the usual
                                ' Windows Forms default. With a 9 point MessageBoxFont and a 12
                                ' point control, the new size is 9 * 12 / 8.25, about 13.09
                                ' points.
                                size = f.Size * ctrl.Font.Size / sngDefault
                            End If
                            ctrl.Font = New Font(f.FontFamily, size, ctrl.Font.Style)
                            i += 1
                        Else
                            ' Style and size already match the default, so the SystemFonts
                            ' instance is assigned as is.
                            ctrl.Font = f
                            i += 1
                        End If
                    End If
                    ' ToolStrip children are neither changed nor visited.
                    If Not TypeOf ctrl Is ToolStrip Then
                        If Not ctrl.Controls Is Nothing AndAlso ctrl.Controls.Count > 0 Then
                            ' A -1 from a child is rethrown so the whole call returns -1. The
                            ' count gathered so far is discarded, but fonts already changed stay
                            ' changed.
                            Dim j As Integer = FixDefaultFont(ctrl.Controls)
                            If j = -1 Then 'Non correggerà più il form corrente
                                Throw New Exception(String.Concat("La funzione FixDefaultFont per il controllo '", ctrl.Name, "' ha restituito -1"))
                            Else
                                i += j
                            End If
                        End If
                    End If
                Loop
            End If
        Catch ex As Exception
            i = -1
        End Try
        Return i
    End Function

    Public Shared Function GetPropertyValue(ByVal objSource As Object, ByVal sPropertyName As String) As Object
        ' The property must exist and be public; otherwise pi is Nothing and the call throws.
        Dim pi As System.Reflection.PropertyInfo = objSource.GetType.GetProperty(sPropertyName)
        Return pi.GetValue(objSource, Nothing)
    End Function

    Public Shared Function GenericInterfaceGetType(ByVal tType As Type, _
                                                         ByVal tInterfaceType As Type) As Type
        ' tInterfaceType must be an open generic definition such as GetType(IEnumerable(Of )). For
        ' List(Of String), the result is String. Only the first generic argument is returned, and
        ' if several interfaces match, the first from GetInterfaces wins.
        If tType.IsInterface AndAlso _
            tType.IsGenericType AndAlso _
            tType.GetGenericTypeDefinition Is tInterfaceType Then

            Return tType.GetGenericArguments()(0)
        Else
            For Each tGenericType As Type In tType.GetInterfaces
                If tGenericType.IsGenericType AndAlso _
                    tGenericType.GetGenericTypeDefinition Is tInterfaceType Then

                    Return tGenericType.GetGenericArguments()(0)
                End If
            Next
        End If

        'The type specified does not inherit from the generic interface
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True if given path is a network path
    ''' </summary>
    ''' <param name="sPath">Path to be tested</param>
    ''' <returns>True o False based on given parameters</returns>
    ''' <remarks>Function used to detect network path, usefull when we wnat to apply distributed file system principle</remarks>
    Public Shared Function IsNetworkPath(ByVal sPath As String) As Boolean
        Dim blIsNetwork As Boolean = False
        Try
            ' Relative paths fail in the Uri constructor and count as not network. Mapped network
            ' drives are detected through DriveInfo.
            Dim u As Uri = New Uri(sPath)
            If u.IsUnc Then
                blIsNetwork = True
            Else
                Dim sRoot As String = Path.GetPathRoot(sPath)
                Dim di As DriveInfo = New DriveInfo(sRoot)
                blIsNetwork = di.DriveType = DriveType.Network
            End If
        Catch ex As Exception
            blIsNetwork = False
        End Try
        Return blIsNetwork
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' List of delegates registered for the events of the current instance
    ''' </summary>
    ''' <remarks></remarks>
    Protected ReadOnly Property Events() As Object
        Get
            ' The list is created on first access. RaiseCustomEvent and MustClose read the field
            ' instead, so raising never creates it.
            If cEvents Is Nothing Then
                cEvents = New ComponentModel.EventHandlerList
            End If
            Return cEvents
        End Get
    End Property

    ''' <summary>
    ''' Event generated when application could be closed withut any risk of datalosing
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event MustCloseCall As CancelEventHandler
        AddHandler(ByVal value As CancelEventHandler)
            Dim handler As CancelEventHandler = CType(Events("MustCloseCall"), CancelEventHandler)
            If handler Is Nothing Then
                Events.AddHandler("MustCloseCall", value)
            Else
                Events("MustCloseCall") = CType([Delegate].Combine(handler, value), CancelEventHandler)
            End If
        End AddHandler

        RemoveHandler(ByVal value As CancelEventHandler)
            Dim handler As CancelEventHandler = CType(Events("MustCloseCall"), CancelEventHandler)
            If handler Is Nothing Then
                Events.RemoveHandler("MustCloseCall", value)
            Else
                Events("MustCloseCall") = CType([Delegate].Remove(handler, value), CancelEventHandler)
            End If
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim handler As CancelEventHandler = CType(Events("MustCloseCall"), CancelEventHandler)
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Handler to register/unregister event for the current control.
    ''' </summary>
    ''' <param name="sEventName">Name of the event</param>
    ''' <param name="value">Instance of the delegate to work on</param>
    ''' <remarks></remarks>
    Public Sub AddCustomHandler(Of TEventArgs As EventArgs)(ByVal sEventName As String, ByVal value As EventHandler(Of TEventArgs))
        ' Handlers stored under one event name must share the same TEventArgs, or the CType here
        ' fails.
        Dim handler As EventHandler(Of TEventArgs) = CType(Events(sEventName), EventHandler(Of TEventArgs))
        If handler Is Nothing Then
            Events.AddHandler(sEventName, value)
        Else
            Events(sEventName) = CType([Delegate].Combine(handler, value), EventHandler(Of TEventArgs))
        End If
    End Sub

    ''' <summary>
    ''' Handler to register/unregister event for the current control.
    ''' </summary>
    ''' <param name="sEventName">Name of the event</param>
    ''' <param name="value">Instance of the delegate to work on</param>
    ''' <remarks></remarks>
    Public Sub RemoveCustomHandler(Of TEventArgs As EventArgs)(ByVal sEventName As String, ByVal value As EventHandler(Of TEventArgs))
        Dim handler As EventHandler(Of TEventArgs) = CType(Events(sEventName), EventHandler(Of TEventArgs))
        If handler Is Nothing Then
            Events.RemoveHandler(sEventName, value)
        Else
            Events(sEventName) = CType([Delegate].Remove(handler, value), EventHandler(Of TEventArgs))
        End If
    End Sub

    ''' <summary>
    ''' Raise the specific event published by the current control.
    ''' </summary>
    ''' <param name="sEventName">Name of the event</param>
    ''' <param name="sender">Control raising event</param>
    ''' <param name="e">Event arguments</param>
    ''' <remarks></remarks>
    Public Function RaiseCustomEvent(Of TEventArgs As EventArgs)(ByVal sEventName As String, ByVal sender As Object, ByVal e As TEventArgs) As Boolean
        Dim boRisposta As Boolean = False
        If Not cEvents Is Nothing Then
            Dim handler As EventHandler(Of TEventArgs) = CType(Events(sEventName), EventHandler(Of TEventArgs))
            If handler IsNot Nothing Then
                ' Returns True only when a handler exists. Exceptions thrown by handlers reach the
                ' caller.
                handler(sender, e)
                boRisposta = True
            End If
        End If
        Return boRisposta
    End Function

#End Region

#Region "Variabili"

    Private cEvents As ComponentModel.EventHandlerList = Nothing
    Private cEventMan As Core.Log.clEvent
    Private cTasteSpicy As Security.ISpicyGUI = Nothing
    ''' <summary>
    ''' Collection of connectors
    ''' </summary>
    ''' <remarks></remarks>
    Private dicConnectionMan As Dictionary(Of String, clConnectionManager) = Nothing
    ''' <summary>
    ''' Name of connection key to use for books
    ''' </summary>
    ''' <remarks>
    ''' When defined in app.config
    ''' <add name="MyConnectionString" connectionString="server=myServer;integrated security=SSPI;database=myDatabase"
    ''' providerName="System.Data.SqlClient" /> the Name attribute is the key
    ''' </remarks>
    Private sConnectionKey As String = String.Empty
    Private cMyProxy As clProxy = Nothing
    ''' <summary>
    ''' Class used to manage thread safe calls
    ''' </summary>
    ''' <remarks>See clThreadSafeCalls for details</remarks>
    Private cThreadSafeCalls As UI.clThreadSafeCalls = Nothing
    ''' <summary>
    ''' Internal datasource for localization
    ''' </summary>
    ''' <remarks></remarks>
    Private cLocaleDataSet As System.Data.DataSet = Nothing
    Private cMySpellChecker As Spelling = Nothing
    Private cMySpellDictionary As WordDictionary = Nothing
    Private cGlobalLogger As clGlobalLogger = Nothing
    Private sPublicName As String = String.Empty
    Private sDefaultUserAgent As String = String.Empty
    Private sAutoUpdateServiceBlockedReason As String = String.Empty
    ''' <summary>
    ''' Used in auto update mode, to save a status that tells the programm to run again after updates are downloaded. This fixes the new version of frmlicenze
    ''' </summary>
    ''' <remarks></remarks>
    Private boRunAgain As Boolean = False
    ''' <summary>
    ''' Dictionary used to store command line argument and their values/subargument. Key values are cropped and converted to upper invariant (ex. "u" value can be for u argument, "U" or "/u")
    ''' </summary>
    ''' <remarks></remarks>
    Private dicCommandLineArgument As Dictionary(Of String, List(Of String)) = Nothing
    ''' <summary>
    ''' Dictionary used to store global GUID
    ''' </summary>
    Private dicGlobalGUID As Dictionary(Of String, Guid) = Nothing
    ''' <summary>
    ''' Dictionary used to store global object
    ''' </summary>
    Private dicGlobalObject As Dictionary(Of String, Object) = Nothing

    Protected Sub New()
        ' ProcessExit is hooked first. AppManager receives this instance before the extension list
        ' is filled.
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf ProcessExit
        If cThreadSafeCalls Is Nothing Then
            cThreadSafeCalls = New UI.clThreadSafeCalls
        End If
        If dicGlobalGUID Is Nothing Then
            dicGlobalGUID = New Dictionary(Of String, Guid)
        End If
        If dicGlobalObject Is Nothing Then
            dicGlobalObject = New Dictionary(Of String, Object)
        End If
        AppManager.Instance.Initialize(Me)
        ' This replaces any list the Extensions getter may have created. These four extensions are
        ' always registered, and Start initializes them.
        lisExtensions = New List(Of IExtension)
        lisExtensions.Add(New CoreExtention())
        lisExtensions.Add(New HttpFtpProtocolExtension())
        lisExtensions.Add(New PersistedDownLoadListExtension())
        lisExtensions.Add(New PersistedUploadListExtension())
    End Sub

#End Region

#Region "Proprietà"

    ''' <summary>
    ''' Reference to appilcation's event manager
    ''' </summary>
    ''' <value>Assignment of reference to API reference to EventMan</value>
    ''' <returns>Current EventMan reference to parent app</returns>
    ''' <remarks>Sinceapplication is supposed to be in one app domain, using one event mangager for app is reasonable</remarks>
    Public ReadOnly Property EventMan() As Core.Log.clEvent
        Get
            Return cEventMan
        End Get
    End Property
    ''' <summary>
    ''' Reference to appilcation's GUI
    ''' </summary>
    ''' <value>Assignment of refere to an ITasteSpicy instance to check GUI status. Different TasteSpicy instance could be defined for different form. Complex apps could have a TasteSpicy and a delegate for each form</value>
    ''' <returns>Current TasteSpicy reference to parent form</returns>
    ''' <remarks>Not Shared</remarks>
    Public Property TasteSpicy() As Security.ISpicyGUI
        Get
            Return cTasteSpicy
        End Get
        Set(ByVal value As Security.ISpicyGUI)
            cTasteSpicy = value
        End Set
    End Property

    ''' <summary>
    ''' Local instance of the database connection class. Use ConnectionMan(ByVal sKey As String) instead
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Not Shared</remarks>
    <System.Obsolete("Use ConnectionMan(ByVal sKey As String)")> _
    Public Overridable ReadOnly Property ConnectionMan() As clConnectionManager
        Get
            ' This uses ConnectionKey, which is empty until set.
            Return ConnectionMan(ConnectionKey)
        End Get
    End Property
    ''' <summary>
    ''' Local instance of the database connection class
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Not Shared</remarks>
    Public ReadOnly Property ConnectionMan(ByVal sKey As String) As clConnectionManager
        Get
            ' One manager per key is created on first request and kept for this instance's life. A
            ' Nothing key throws from the dictionary.
            Dim conMan As clConnectionManager = Nothing
            If dicConnectionMan Is Nothing Then
                conMan = New clConnectionManager(sKey)
                dicConnectionMan = New Dictionary(Of String, clConnectionManager) _
                     From {{sKey, conMan}}
            Else
                If Not dicConnectionMan.TryGetValue(sKey, conMan) Then
                    conMan = New clConnectionManager(sKey)
                    dicConnectionMan.Add(sKey, conMan)
                End If
            End If
            Return conMan
        End Get
    End Property

    ''' <summary>
    ''' Return the connectionkey
    ''' </summary>
    ''' <value></value>
    ''' <returns>The name of connectionstring</returns>
    ''' <remarks></remarks>
    Public Property ConnectionKey() As String
        Get
            Return sConnectionKey
        End Get
        Set(ByVal value As String)
            sConnectionKey = value
        End Set
    End Property

    Public ReadOnly Property MyProxy() As clProxy
        Get
            Return cMyProxy
        End Get
    End Property

    Public ReadOnly Property ThreadSafeCalls() As UI.clThreadSafeCalls
        Get
            Return cThreadSafeCalls
        End Get
    End Property

    ''' <summary>
    ''' Local instance of localization datasource
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LocaleDataSet() As System.Data.DataSet
        Get
            If cLocaleDataSet Is Nothing Then
                cLocaleDataSet = New System.Data.DataSet
            End If
            Return cLocaleDataSet
        End Get
        Set(ByVal value As System.Data.DataSet)
            cLocaleDataSet = value
        End Set
    End Property

    ''' <summary>
    ''' Local instance of the SpellChecker class used by project
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property MySpellChecker() As Spelling
        Get
            ' The checker is created on first use, with dictionaries read from Resources\dic under
            ' the application folder. ShowDialog and AlertComplete are off.
            If cMySpellChecker Is Nothing Then
                cMySpellDictionary = New WordDictionary
                cMySpellDictionary.DictionaryFolder = Path.Combine(My.Application.Info.DirectoryPath, "Resources", "dic")
                cMySpellChecker = New Spelling
                cMySpellChecker.Dictionary = cMySpellDictionary
                cMySpellChecker.AlertComplete = False
                cMySpellChecker.IgnoreAllCapsWords = True
                cMySpellChecker.IgnoreHtml = True
                cMySpellChecker.IgnoreWordsWithDigits = True
                cMySpellChecker.ShowDialog = False
            End If
            Return cMySpellChecker
        End Get
    End Property

    ''' <summary>
    ''' Local instance of ThemeManager
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ThemeMan() As ThemeManager
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property GlobalLogger() As clGlobalLogger
        Get
            Return cGlobalLogger
        End Get
    End Property

    Public Overridable ReadOnly Property PublicBeta() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable Property PublicName() As String
        Get
            If String.IsNullOrEmpty(sPublicName) Then
                Return My.Application.Info.ProductName
            Else
                Return sPublicName
            End If
        End Get
        Set(ByVal value As String)
            sPublicName = value
        End Set
    End Property

    Public Overridable ReadOnly Property DefaultUserAgent() As String
        Get
            ' The string is built once and cached. If building throws, the cache stays empty and
            ' the next read tries again.
            If String.IsNullOrEmpty(sDefaultUserAgent) Then
                Dim sb As Text.StringBuilder = Nothing
                Try
                    Dim sMajor As String = If(My.Application.Info.Version.Major > 999, My.Application.Info.Version.Major.ToString.Substring(2, 2), My.Application.Info.Version.Major.ToString)
                    Dim sVersion As String = String.Format("{0}.{1}.{2}.{3}", sMajor, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
                    sb = New Text.StringBuilder("Mozilla/5.0 (Windows NT ")
                    If My.Computer.Info.OSFullName.Contains("Windows 10") Then
                        sb.Append("10.0; ")
                    Else
                        sb.AppendFormat("{0}.{1}; ", Environment.OSVersion.Version.Major, Environment.OSVersion.Version.Minor)
                    End If
                    ' Localisation is read only when the string is built, so a later language
                    ' change does not reach the cached value.
                    sb.AppendFormat("rv:{0}.{1}; {2}) ", sMajor, My.Application.Info.Version.Minor, Localisation.ToLowerInvariant)
                    sb.AppendFormat("Firefox/{0} ", sVersion)
                    sb.AppendFormat("{0}/{1} (like Gecko)", ProductInternalCode, sVersion)
                Catch ex As Exception
                    sb = Nothing
                Finally
                    If sb IsNot Nothing Then sDefaultUserAgent = sb.ToString
                End Try
            End If
            Return sDefaultUserAgent
        End Get
    End Property

    Public Sub MessaggioDEMO()

    End Sub

    Public Property AutoUpdateServiceEnabled() As Boolean
        Get
            Return My.Settings.AutoUpdateServiceEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Settings are saved only when the value changes.
            Dim enabledStatus As Boolean = My.Settings.AutoUpdateServiceEnabled
            If value <> enabledStatus Then
                My.Settings.AutoUpdateServiceEnabled = value
                My.Settings.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property that expresses the fact that a version blocks the AutoUpdate service
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AutoUpdateServiceBlocked() As Boolean
        Get
            ' Updates count as blocked whenever a reason text is set; clearing the reason unblocks
            ' them.
            Return Not String.IsNullOrEmpty(sAutoUpdateServiceBlockedReason)
        End Get
    End Property
    ''' <summary>
    ''' Property that gets or set the reason why AutoUpdateService should be disbled
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoUpdateServiceBlockedReason() As String
        Get
            Return sAutoUpdateServiceBlockedReason
        End Get
        Set(ByVal value As String)
            sAutoUpdateServiceBlockedReason = value
        End Set
    End Property

    ''' <summary>
    ''' Used in Auto update mode, when a update was performed, to run again program after update. This fixes the new version of frmlicense for example
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RunAgain() As Boolean
        Get
            Return boRunAgain
        End Get
        Set(ByVal value As Boolean)
            boRunAgain = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the array of values associated to a command line argument
    ''' </summary>
    ''' <returns>The values of command line arguments</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property CommandLineArgument(ByVal sArgument As String) As String()
        Get
            Dim asArguments As String() = Nothing
            ' Nothing means the switch was not given, or Start has not parsed any arguments.
            If dicCommandLineArgument IsNot Nothing Then
                Dim lisArguments As List(Of String) = Nothing
                ' Only case is normalized. Keys were stored without their - or / prefix, so pass
                ' "U" or "u", not "/u".
                If dicCommandLineArgument.TryGetValue(sArgument.ToUpperInvariant, lisArguments) Then
                    If lisArguments IsNot Nothing AndAlso lisArguments.Count > 0 Then
                        asArguments = lisArguments.ToArray
                    Else 'Andrà settato un valore di default
                        ' A switch given without values returns {"DEFAULT"} rather than an empty
                        ' array, so only Nothing means absent.
                        asArguments = New String() {"DEFAULT"}
                    End If
                End If
            End If
            Return asArguments
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Function used to reading dialog's filter for a given program and key
    ''' </summary>
    ''' <param name="sKey">Chiave da ricercare</param>
    ''' <returns>Restituisce la stringa associata alla chiave se la risorsa non è trovata restituisce una stringa vuota</returns>
    ''' <remarks>Funzione che permette di leggere il filtro della dialog da abbinare a TutteRisorse</remarks>
    Public Function GetDialogFilter(ByVal sKey As String) As String
        ' An empty key looks up the "*.*" row.
        If String.IsNullOrEmpty(sKey) Then sKey = "*.*"
        Dim sValue As String = String.Empty
        Try
            If LocaleDataSet IsNot Nothing AndAlso LocaleDataSet.Tables.Contains("DialogFilter") Then
                ' Rows.Find needs a primary key on DialogFilter. The filter text is read from the
                ' second column.
                Dim row As DataRow = LocaleDataSet.Tables("DialogFilter").Rows.Find(sKey)
                If row IsNot Nothing Then
                    sValue = CStr(row(1))
                Else
                    sValue = String.Empty
                    Current.GlobalLogger.AppendFormatLine("BaseApp.GetDialogFilter", enGlobalLoggerSeverity.DBGWarning, "Dialog Filter with key {0} not found.", sKey)
                End If
            End If
        Catch ex As Exception
            Current.GlobalLogger.Append(ex)
        Finally
            ' Any miss or error ends with the localized all-files filter, e.g. "Tutti i file
            ' (*.*)|*.*" when no translation exists.
            If String.IsNullOrEmpty(sValue) Then
                sValue = GetString("Tutti i file") & " (*.*)|*.*"
            End If
        End Try
        Return sValue
    End Function

    ''' <summary>
    ''' Funzione che permette di leggere la localizzazione supportata data una localizzazione richiesta e una normalmente mandatoria
    ''' </summary>
    ''' <param name="sRequiredLocalisation">Localizzazione richiesta per l'operazione</param>
    ''' <param name="sRequiredCompatibility">Compatibilità richiesta per la localizzazione</param>
    ''' <returns>Restituisce la localizzazione selezionabile per l'operazione</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetSupportedLocalisation(ByVal sRequiredLocalisation As String, ByVal sRequiredCompatibility As String) As String
        Return GetSupportedLocalisation(sRequiredLocalisation, sRequiredCompatibility, 0)
    End Function

    ''' <summary>
    ''' Funzione che permette di leggere la localizzazione supportata data una localizzazione richiesta e una normalmente mandatoria
    ''' </summary>
    ''' <param name="sRequiredLocalisation">Localizzazione richiesta per l'operazione</param>
    ''' <param name="sRequiredCompatibility">Compatibilità richiesta per la localizzazione</param>
    ''' <param name="iErrorCode">Codice di errore</param>
    ''' <param name="sPara">Parametro associato all'errore</param>
    ''' <returns>Restituisce la localizzazione selezionabile per l'operazione</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetSupportedLocalisation(ByVal sRequiredLocalisation As String, _
                                                         ByVal sRequiredCompatibility As String, _
                                                         ByVal iErrorCode As Integer, _
                                                         ByVal ParamArray sPara() As String) As String
        Dim sLocalisation As String = sRequiredLocalisation
        Try
            ' Rows.Find needs a primary key on LocalList. Without the table or the key, the catch
            ' path ends in "IT".
            Dim dt As DataTable = Current.LocaleDataSet.Tables("LocalList")
            Dim rowRequired As DataRow = dt.Rows.Find(sRequiredLocalisation)
            Dim rowCurrent As DataRow = Nothing
            ' The requested localisation is kept only if LocalList has its row. When the
            ' Compatibility column exists, that column's text must also contain
            ' sRequiredCompatibility as a substring.
            Dim boCompatibilita As Boolean = Not rowRequired Is Nothing
            If boCompatibilita AndAlso dt.Columns.Contains("Compatibility") Then
                boCompatibilita = If(rowRequired.IsNull("Compatibility"), String.Empty, rowRequired("Compatibility").ToString).Contains(sRequiredCompatibility)
            End If
            ' The fallback is the user's current localisation if LocalList knows it, else "IT".
            ' Fallback results are upper case, while a compatible request is returned exactly as
            ' passed.
            If Not boCompatibilita Then 'La localizzazione corrente o quella richiesta non sono comunque compatibili
                rowCurrent = dt.Rows.Find(Localisation.ToUpperInvariant)
                If rowCurrent Is Nothing Then
                    rowCurrent = dt.Rows.Find("IT")
                    sLocalisation = "IT"
                Else
                    sLocalisation = Localisation.ToUpperInvariant
                End If
            End If
            If iErrorCode > 0 Then
                ' DS holds the readable name, and the code itself is used when there is no row.
                ' When the request was compatible, rowCurrent stays Nothing, so the second name is
                ' built from the requested code.
                Dim sReqLoc As String = If(rowRequired IsNot Nothing AndAlso Not rowRequired.IsNull("DS"), rowRequired("DS").ToString, sRequiredLocalisation)
                Dim sCurrLoc As String = If(rowCurrent IsNot Nothing AndAlso Not rowCurrent.IsNull("DS"), rowCurrent("DS").ToString, sLocalisation)
                If Not sPara Is Nothing AndAlso sPara.Length > 0 Then
                    ' sPara grows by two slots so the required and current localisation names
                    ' follow the caller's parameters. With two caller parameters, i is 3, the
                    ' array becomes indexes 0 to 3, and slots 2 and 3 receive the names.
                    Dim i As Integer = sPara.Length + 1
                    ReDim Preserve sPara(0 To i)
                    sPara(i - 1) = sReqLoc
                    sPara(i) = sCurrLoc
                    EventMan.Generate(iErrorCode, sPara)
                Else
                    EventMan.Generate(iErrorCode, sReqLoc, sCurrLoc)
                End If
            End If
        Catch ex As Exception
            sLocalisation = String.Empty
        Finally
            ' Any empty result, including the one set by the catch, becomes "IT".
            If String.IsNullOrEmpty(sLocalisation) Then sLocalisation = "IT"
        End Try
        Return sLocalisation
    End Function

    ''' <summary>
    ''' Restituisce il senso di un codice di uscita data l'eseguibile associato
    ''' </summary>
    ''' <param name="iExitCode">Exit Code dell'applicazione</param>
    ''' <param name="sProgram">Programma a cui fa riferimento il codice di uscita</param>
    ''' <returns>Restituisce il senso del codice di uscita ricevuto dall'applicazione</returns>
    ''' <remarks></remarks>
    Public Function GetExitCodeMeaning(ByVal iExitCode As Integer, ByVal sProgram As String) As String
        Dim sMeaning As String = GetString("Codice di uscita non trovato")
        Try
            ' Each program has its own table, named "ExitCodes" plus sProgram. Find needs that
            ' table's primary key to be the exit code.
            If LocaleDataSet.Tables.Contains("ExitCodes" & sProgram) Then
                Dim dt As DataTable = LocaleDataSet.Tables("ExitCodes" & sProgram)
                If dt.Columns.Contains("DS") Then
                    Dim dr As DataRow = dt.Rows.Find(iExitCode)
                    If Not dr Is Nothing AndAlso Not dr.IsNull("DS") Then
                        sMeaning = dr("DS").ToString
                    End If
                End If
            End If
        Catch ex As Exception
            sMeaning = GetString("Codice di uscita non trovato")
        End Try
        Return sMeaning
    End Function

    ''' <summary>
    ''' Function that tells if app could be safely closed without loss of data. Do not close
    ''' </summary>
    ''' <returns>True or false based on close/do not close safely result</returns>
    Public Function MustClose() As Boolean
        Return MustClose(False, False)
    End Function

    ''' <summary>
    ''' Function that tells if app could be safely closed without loss of data. Do not close
    ''' </summary>
    ''' <param name="boAskUser">When True ask user confirm</param>
    ''' <returns>True or false based on close/do not close safely result</returns>
    Public Function MustClose(ByVal boAskUser As Boolean) As Boolean
        Return MustClose(boAskUser, False)
    End Function

    ''' <summary>
    ''' Function that tells if app could be safely closed without loss of data. Do not close
    ''' </summary>
    ''' <param name="boAskUser">When True ask user confirm</param>
    ''' <param name="boBrutallyClose">When true, after raising event MustCloseCall, the software is closed calling Exit()</param>
    ''' <returns>True or false based on close/do not close safely result</returns>
    Public Function MustClose(ByVal boAskUser As Boolean, ByVal boBrutallyClose As Boolean) As Boolean
        Dim de As New System.ComponentModel.CancelEventArgs()
        de.Cancel = False
        ' Message 138 is shown only when Generate returns True. Abort, Cancel or No from the user
        ' vetoes the close.
        If boAskUser AndAlso EventMan.Generate(138) Then
            Select Case EventMan.Display()
                Case enMsgBoxResult.Abort, _
                     enMsgBoxResult.Cancel, _
                     enMsgBoxResult.No
                    de.Cancel = True
                Case Else
            End Select
        End If

        If Not de.Cancel Then
            ' This reads the field so raising never creates the handler list. Any MustCloseCall
            ' handler can set Cancel to veto.
            If Not cEvents Is Nothing AndAlso Not cEvents.Item("MustCloseCall") Is Nothing Then
                RaiseEvent MustCloseCall(Nothing, de)
            End If
            ' Exit() goes through Exit(True), so the main form is closed and disposed rather than
            ' the process being ended.
            If Not de.Cancel And boBrutallyClose Then
                [Exit]()
            End If
        End If
        ' True means neither the user nor a handler cancelled.
        Return Not de.Cancel
    End Function

    ''' <summary>
    ''' Returns or sets a GUID marked with a key
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property GlobalGUID(ByVal sKey As String) As Guid
        Get
            ' A missing key returns Guid.Empty.
            Dim objGuid As Guid = Guid.Empty
            If dicGlobalGUID IsNot Nothing Then
                If Not dicGlobalGUID.TryGetValue(sKey, objGuid) Then
                    objGuid = Guid.Empty
                End If
            End If
            Return objGuid
        End Get
        Set(ByVal value As Guid)
            ' Setting overwrites an existing key.
            If dicGlobalGUID IsNot Nothing Then
                If dicGlobalGUID.ContainsKey(sKey) Then
                    dicGlobalGUID(sKey) = value
                Else
                    dicGlobalGUID.Add(sKey, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns or sets an object marked with a key
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property GlobalObject(ByVal sKey As String) As Object
        Get
            ' A missing key and a stored Nothing both return Nothing.
            Dim objResult As Object = Nothing
            If dicGlobalObject IsNot Nothing Then
                If Not dicGlobalObject.TryGetValue(sKey, objResult) Then
                    objResult = Nothing
                End If
            End If
            Return objResult
        End Get
        Set(ByVal value As Object)
            If dicGlobalObject IsNot Nothing Then
                If dicGlobalObject.ContainsKey(sKey) Then
                    dicGlobalObject(sKey) = value
                Else
                    dicGlobalObject.Add(sKey, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loads windows properties from table
    ''' </summary>
    ''' <param name="sTable">Table to be used as datasource</param>
    ''' <param name="ctrls">Container of form controls to be modified</param>
    ''' <returns>Returns the number of controls effectively modified or -1 on error</returns>
    ''' <remarks></remarks>
    Public Overridable Function LoadWindowsPropertyValues(ByVal sTable As String, ByRef ctrls As Control.ControlCollection) As Integer
        Return LoadWindowsPropertyValues(sTable, String.Empty, String.Empty, ctrls)
    End Function

    ''' <summary>
    ''' Loads windows properties from table
    ''' </summary>
    ''' <param name="sTable">Table to be used as datasource</param>
    ''' <param name="sFilter">Filter used to perform selection</param>
    ''' <param name="ctrls">Container of form controls to be modified</param>
    ''' <returns>Returns the number of controls effectively modified or -1 on error</returns>
    ''' <remarks></remarks>
    Public Overridable Function LoadWindowsPropertyValues(ByVal sTable As String, ByVal sFilter As String, ByRef ctrls As Control.ControlCollection) As Integer
        Return LoadWindowsPropertyValues(sTable, sFilter, String.Empty, ctrls)
    End Function

    ''' <summary>
    ''' Loads windows properties from table
    ''' </summary>
    ''' <param name="sTable">Table to be used as datasource</param>
    ''' <param name="sFilter">Filter used to perform selection</param>
    ''' <param name="sSort">Sort order of results</param>
    ''' <param name="ctrls">Container of form controls to be modified</param>
    ''' <returns>Returns the number of controls effectively modified or -1 on error</returns>
    ''' <remarks>Table has this structure: FormCode, ControlName, ControlProperty, ControlValue</remarks>
    Public Overridable Function LoadWindowsPropertyValues(ByVal sTable As String, ByVal sFilter As String, ByVal sSort As String, ByRef ctrls As Control.ControlCollection) As Integer
        If sTable Is Nothing OrElse sTable.Trim = String.Empty Then Throw New ArgumentNullException("sTable", "Occorre specificare la tabella da cui reperire i valori delle proprietà")
        If ctrls Is Nothing Then Throw New ArgumentNullException("ctrls", "Occorre specificare i controlli a cui assegnare i valori delle proprietà")
        Dim i As Integer = 0
        Try
            ' A missing table returns 0. An invalid filter or sort throws in Select and returns
            ' -1.
            If LocaleDataSet.Tables.Contains(sTable) Then
                Dim dr As DataRow() = LocaleDataSet.Tables(sTable).Select(sFilter, sSort)
                i = LoadWindowsPropertyValues(dr, ctrls)
            End If
        Catch ex As Exception
            i = -1
            GlobalLogger.Append(ex)
        End Try
        Return i
    End Function

    ''' <summary>
    ''' Loads windows properties from table
    ''' </summary>
    ''' <param name="rowsValue">Rows with control name, property and values</param>
    ''' <param name="ctrls">Container of form controls to be modified</param>
    ''' <returns>Returns the number of controls effectively modified or -1 on error</returns>
    ''' <remarks></remarks>
    Public Overridable Function LoadWindowsPropertyValues(ByRef rowsValue As DataRow(), ByRef ctrls As Control.ControlCollection) As Integer
        Dim sName As String = "<nothing>"
        Dim ctrlFound As Control = Nothing
        Dim iCount As Integer = 0
        ' Rows should be grouped by ControlName, because a control is looked up only when the name
        ' differs from the previous row.
        For Each dr As DataRow In rowsValue
            Try
                Dim sControlName As String = If(dr.IsNull("ControlName"), String.Empty, dr("ControlName").ToString)
                Dim boSummonChildren As Boolean = False
                If sControlName <> sName Then
                    ' "OWNER", in any case, targets the control that owns the collection.
                    If sControlName.ToUpperInvariant = "OWNER" Then
                        ctrlFound = ctrls.Owner
                    ElseIf ctrls.ContainsKey(sControlName) Then
                        ctrlFound = ctrls.Item(sControlName)
                    Else
                        ' A name not found among direct children is searched in all descendants,
                        ' and the first match wins.
                        Dim col As Control() = ctrls.Find(sControlName, True)
                        If col IsNot Nothing AndAlso col.Length > 0 Then
                            ctrlFound = col(0)
                            sName = sControlName
                        Else
                            ctrlFound = Nothing
                            sName = sControlName
                        End If
                    End If
                End If
                If ctrlFound IsNot Nothing Then
                    ' A null ControlProperty sets Tag.
                    Dim sControlProperty As String = If(dr.IsNull("ControlProperty"), "Tag", dr("ControlProperty").ToString)
                    Dim objValue As Object = If(dr.IsNull("ControlValue"), Nothing, dr("ControlValue"))
                    If boSummonChildren Then
                        iCount += LoadWindowsPropertyValues(rowsValue, ctrlFound.Controls)
                    End If
                    ' Items are appended, not replaced, so a value of "a;b" adds two entries. A
                    ' null value clears the list.
                    If TypeOf ctrlFound Is ComboBox AndAlso sControlProperty.ToLowerInvariant = "items" Then
                        If objValue IsNot Nothing Then
                            DirectCast(ctrlFound, ComboBox).Items.AddRange(objValue.ToString.Split(New String() {";", Environment.NewLine},
                                                                                                   StringSplitOptions.RemoveEmptyEntries))
                        Else
                            DirectCast(ctrlFound, ComboBox).Items.Clear()
                        End If
                    Else
                        Dim pi As System.Reflection.PropertyInfo = ctrlFound.GetType.GetProperty(sControlProperty)
                        If pi IsNot Nothing Then
                            ' Numeric values are passed as Integer, and CInt rounds half to even,
                            ' so 2.5 gives 2.
                            If objValue IsNot Nothing AndAlso IsNumeric(objValue) Then
                                pi.SetValue(ctrlFound, CInt(objValue), Nothing)
                            Else
                                ' Only the text TRUE or FALSE, in any case, becomes a Boolean;
                                ' anything else is passed as stored. A null value throws at
                                ' ToString, and the row is logged and skipped.
                                If objValue.ToString.ToUpperInvariant = "TRUE" Then
                                    objValue = True
                                End If
                                If objValue.ToString.ToUpperInvariant = "FALSE" Then
                                    objValue = False
                                End If
                                pi.SetValue(ctrlFound, objValue, Nothing)
                            End If
                            iCount += 1
                        End If
                    End If
                    sName = sControlName
                End If
            Catch ex As Exception
                ' A failing row is logged and skipped. The loop goes on, so the count includes
                ' only properties actually set.
                GlobalLogger.Append(ex)
            End Try
        Next
        Return iCount
    End Function

    ''' <summary>
    ''' See BaseApp.RunUpdates(ByRef cConnectionMan As Jallavik.Framework.Data.Sql.clConnectionManager)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function RunUpdates() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Performs updates on the application file system
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>This function should be overloaded when an application manages different updates needs like post BETA versions that was made directly on file system (when does applciation resisds in MultiDir systema and it comes directly from GitHUB repository or from zip file there).
    ''' - Releases with improvements, usualli last with two numbers (1.0.1.x) are performed on structure BIN.A, so BETA versions could use directly this structure
    ''' - Maintenance releases, like one numbers (1.0.x.x) ar performed overwriting current. Thus, when the applications Minor x version comes out, it should supercede last BETA version 1.0.1.x. In this case, a call to RunUpdates is called, from the same BETA version (ditributed when x was empty). This structure RunUpdate manages what to do to upgrade new release and move files from it to last version. The same mechanism by the Jallavik.Framework.Update
    ''' </remarks>
    Public Overridable Function RunUpdates(ByRef cConnectionMan As Data.Sql.clConnectionManager) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Tells if current release is featured by feature sets
    ''' </summary>
    ''' <returns>True or False based on features</returns>
    ''' <remarks></remarks>
    Public Overridable Function HasFeature(ByVal iFeatureCode As Integer) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Function used to close gracefully an application
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub [Exit]()
        [Exit](True)
    End Sub

    ''' <summary>
    ''' Function used to close gracefully an application
    ''' </summary>
    ''' <param name="boGracefully">When True, invoke graceful termination, closing and disposing
    ''' Framework.UI.clThreadSafeCalls.MainForm. Else invoke brutal termination using System.Environment.Exit(0)</param>
    ''' <remarks></remarks>
    Public Sub [Exit](ByVal boGracefully As Boolean)
        Try
            If boGracefully Then
                ' The graceful path acts only on clThreadSafeCalls.MainForm; when it is Nothing,
                ' nothing happens.
                If UI.clThreadSafeCalls.MainForm IsNot Nothing Then
                    UI.clThreadSafeCalls.MainForm.Close()
                    UI.clThreadSafeCalls.MainForm.Dispose()
                    UI.clThreadSafeCalls.MainForm = Nothing
                End If
            Else
                ' Environment.Exit ends the process at once with code 0, without closing forms.
                System.Environment.Exit(0)
            End If
        Catch ex As Exception
            ' Any error while closing also ends the process with code 0.
            System.Environment.Exit(0)
        End Try
    End Sub

    ''' <summary>
    ''' Function used to capture event EventMan.DetalAppendDetail and try to extract data from HTTP 4xx and 5xx errors
    ''' </summary>
    ''' <param name="sender">Object invoking function</param>
    ''' <param name="e">ExceptionAppendDetailsEventArgs with HTTP 4xx and 5xx error data</param>
    ''' <remarks></remarks>
    Protected Overridable Sub proExceptionAppendDetail(ByVal sender As Object, ByVal e As ExceptionAppendDetailsEventArgs)
        ' Only HTTP protocol errors that carry an HttpWebResponse add a status code and
        ' description. LDAP errors add the error code and server message.
        If TypeOf e.CurrentException Is System.Net.WebException Then
            Dim exc As System.Net.WebException = DirectCast(e.CurrentException, System.Net.WebException)
            If exc.Status = System.Net.WebExceptionStatus.ProtocolError AndAlso _
               exc.Response IsNot Nothing AndAlso _
               TypeOf exc.Response Is System.Net.HttpWebResponse Then
                ' The Italian format strings serve as both resource keys and fallback text.
                e.Details.AppendFormat(GetString("Codice: {0}"), DirectCast(exc.Response, System.Net.HttpWebResponse).StatusCode)
                e.Details.AppendLine()
                e.Details.AppendFormat(GetString("Descrizione: {0}"), DirectCast(exc.Response, System.Net.HttpWebResponse).StatusDescription)
                e.Details.AppendLine()
                e.Details.AppendLine()
                Exit Sub
            End If
        ElseIf TypeOf e.CurrentException Is System.DirectoryServices.Protocols.LdapException Then
            Dim exc As System.DirectoryServices.Protocols.LdapException = DirectCast(e.CurrentException, System.DirectoryServices.Protocols.LdapException)
            e.Details.AppendFormat(GetString("Codice: {0}"), exc.ErrorCode)
            e.Details.AppendLine()
            e.Details.AppendFormat(GetString("Descrizione: {0}"), exc.ServerErrorMessage)
            e.Details.AppendLine()
            e.Details.AppendLine()
            Exit Sub
        End If
    End Sub

#End Region

#Region "Common Extensions "
    Private lisExtensions As List(Of MyDownloader.Core.Extensions.IExtension) = Nothing
    ''' <summary>
    ''' List of avalaible Extensions. To pass an extension here all of his dll has to be copied in MyDownloader folder by copyall task in Pack.bat installerfiles_pack file from Produzione folder
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Extensions As List(Of MyDownloader.Core.Extensions.IExtension) Implements IApp.Extensions
        Get
            If lisExtensions Is Nothing Then
                lisExtensions = New List(Of IExtension)
            End If
            Return lisExtensions
        End Get
    End Property

    Public Function GetExtensionByType(typeKey As Type) As IExtension Implements IApp.GetExtensionByType
        ' This reads the field, so it returns Nothing instead of creating the list.
        If lisExtensions IsNot Nothing AndAlso lisExtensions.Count > 0 Then
            For iIndex As Integer = 0 To lisExtensions.Count - 1
                ' Matching uses ToString, which is the full type name unless an extension
                ' overrides it. Only the exact type matches, not a base type or an interface.
                If lisExtensions.Item(iIndex).ToString = typeKey.ToString Then
                    Return lisExtensions.Item(iIndex)
                End If
            Next
        End If
        Return Nothing
    End Function
#End Region

#Region "Common Forms"
    Private frmMainFormUpd As frmUpdateProgress = Nothing

    ''' <summary>
    ''' Form used by the update services
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MainForm() As Form Implements IApp.MainForm
        Get
            ' MainForm and NotifyIcon share one frmUpdateProgress, created on first access.
            If frmMainFormUpd Is Nothing Then
                frmMainFormUpd = New frmUpdateProgress
            End If
            Return frmMainFormUpd
        End Get
    End Property

    ''' <summary>
    ''' Notifyicon used by the update services
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NotifyIcon() As NotifyIcon Implements IApp.NotifyIcon
        Get
            If frmMainFormUpd Is Nothing Then
                frmMainFormUpd = New frmUpdateProgress
            End If
            Return frmMainFormUpd.niCompleted
        End Get
    End Property
#End Region

#Region "Entry point"
    ''' <summary>
    ''' Title of the application windows
    ''' </summary>
    Public MustOverride ReadOnly Property WindowsTitle() As String

    ''' <summary>
    ''' Internal code of the product
    ''' </summary>
    Public MustOverride ReadOnly Property ProductInternalCode() As String

    ''' <summary>
    ''' Internal code of the database for a given database version
    ''' </summary>
    ''' <param name="iDatabaseVersion">Version of the database</param>
    Public MustOverride ReadOnly Property DatabaseInternalCode(ByVal iDatabaseVersion As Integer) As String

    ''' <summary>
    ''' Inherithed class should call its GUI and exit() the App when starts as service
    ''' </summary>
    ''' <param name="args">Pre-analyzed arguments passed to inherithed app</param>
    ''' <remarks></remarks>
    Public Overridable Function Start(ByVal args As String()) As Boolean Implements IApp.Start
        ' The started program is past design time: its windows take their run-time path.
        DesignMode = False
        If args IsNot Nothing AndAlso args.Length > 0 Then
            Dim sCurrentArg As String = String.Empty
            ' The dictionary is rebuilt on every call that has arguments. A call with no arguments
            ' leaves the previous parse in place.
            dicCommandLineArgument = New Dictionary(Of String, List(Of String))(args.Length)
            For Each s As String In args
                Dim sTemp As String = s.Trim
                Dim boIsCandidate As Boolean = False
                If Not String.IsNullOrEmpty(sTemp) Then
                    'E' un argomento se inizia con / o - oppure se s è il primo argomento, anche senza alcun prefisso
                    If sTemp.StartsWith("-") Or sTemp.StartsWith("/") Or String.IsNullOrEmpty(sCurrentArg) Then
                        If sTemp.StartsWith("-") Or sTemp.StartsWith("/") Then
                            sCurrentArg = sTemp.Substring(1).Trim.ToUpperInvariant
                            If String.IsNullOrEmpty(sCurrentArg) Then
                                ' A lone - or / adds nothing but leaves the current switch empty,
                                ' so the next bare token becomes a new key instead of a value.
                                Continue For
                            End If
                        Else
                            sCurrentArg = sTemp.ToUpperInvariant
                        End If
                        boIsCandidate = True
                    End If
                    If boIsCandidate Then
                        ' A repeated switch keeps its earlier values, and later values are
                        ' appended to the same list.
                        If Not dicCommandLineArgument.ContainsKey(sCurrentArg) Then
                            dicCommandLineArgument.Add(sCurrentArg, New List(Of String))
                        End If
                    Else
                        Dim lis As List(Of String) = Nothing
                        If dicCommandLineArgument.TryGetValue(sCurrentArg, lis) Then
                            If lis IsNot Nothing Then
                                lis.Add(sTemp)
                            End If
                        End If
                    End If
                End If
            Next
        End If

        ' Logger, event manager and proxy are created only once. Calling Start again keeps them
        ' and does not attach proExceptionAppendDetail twice.
        If cGlobalLogger Is Nothing Then
            cGlobalLogger = New clGlobalLogger
        End If
        If cEventMan Is Nothing Then
            cEventMan = New Core.Log.clEvent
            'Per la gestione di WebException
            AddHandler cEventMan.ExceptionAppendDetail, AddressOf proExceptionAppendDetail
            cEventMan.RegisterEventDumperExtensionType(GetType(Jallavik.Framework.Nduja.clInnoSetupRegistryKeyValuesDumperExtension))
        End If
        If cMyProxy Is Nothing Then
            cMyProxy = New clProxy
        End If

        ' Each IInitializable extension is initialized in list order. The two persisted list
        ' extensions are left with saving paused.
        For iIndex As Integer = 0 To Extensions.Count - 1
            If TypeOf Extensions.Item(iIndex) Is IInitializable Then
                DirectCast(Extensions.Item(iIndex), IInitializable).Init()
            End If
            If TypeOf Extensions.Item(iIndex) Is PersistedDownLoadListExtension Then
                DirectCast(Extensions.Item(iIndex), PersistedDownLoadListExtension).PauseSaving = True
            ElseIf TypeOf Extensions.Item(iIndex) Is PersistedUploadListExtension Then
                DirectCast(Extensions.Item(iIndex), PersistedUploadListExtension).PauseSaving = True
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Inherithed class should call its GUI and exit() the App when starts as service
    ''' </summary>
    ''' <param name="args">Pre-analyzed arguments passed to inherithed app</param>
    ''' <remarks></remarks>
    Public MustOverride Function StartWindowsFormApplication(ByVal args() As String) As Integer

    ''' <summary>
    ''' Inherithed class should call its GUI and exit() the App when starts as service
    ''' </summary>
    ''' <param name="args">Pre-analyzed arguments passed to inherithed app</param>
    ''' <remarks></remarks>
    Public MustOverride Function StartConsoleApplication(ByVal args() As String) As Integer

    Public MustOverride Function WindowsFormApplicationLoop() As Boolean Implements IApp.WindowsFormApplicationLoop

#End Region

#Region "Cleening"
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not disposedValue Then
                If disposing Then
                    If cEventMan IsNot Nothing Then cEventMan.Dispose()
                    If frmMainFormUpd IsNot Nothing Then
                        frmMainFormUpd.Close()
                        frmMainFormUpd.Dispose()
                        frmMainFormUpd = Nothing
                    End If
                    If lisExtensions IsNot Nothing AndAlso lisExtensions.Count > 0 Then
                        For Each ext As MyDownloader.Core.Extensions.IExtension In lisExtensions
                            If ext IsNot Nothing AndAlso TypeOf ext Is IDisposable Then
                                ' Each extension is disposed in its own Try, so one failure does
                                ' not stop the others.
                                Try
                                    DirectCast(ext, IDisposable).Dispose()
                                Catch ex As Exception
                                    'Se stiamo disponendo il tutto non arrivo qui + volte, e penso sia più corretto gestire qui il memory leak che l'arresto del software
                                End Try
                            End If
                        Next
                    End If
                    If TasteSpicy IsNot Nothing AndAlso TypeOf TasteSpicy Is IDisposable Then
                        DirectCast(TasteSpicy, IDisposable).Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            'Do Nothing
        Finally
            ' disposedValue is set even when disposal throws, so a failed dispose is not retried.
            disposedValue = True
        End Try
    End Sub

    ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Private disposedValue As Boolean = False        ' Rilevamento di chiamate ridondanti

    ''' <summary>
    ''' Handler of AppDomain.ProcessExit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Shared Sub ProcessExit(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

#End Region

End Class

End Namespace
