' Gets the WinRT share manager for a Win32 window through its interop activation factory, and
' shows the share sheet for that window. Init loads the WinRT metadata file for reflection only,
' gets the manager for the stored window handle, and attaches a late-bound DataRequested handler.
' It then compiles a VB snippet, kept as an app string, whose Snippet type adds a file to the
' outgoing package. When the share sheet asks for data, the handler reads the title, description,
' text and file name properties at that moment. Construct with a form, call Init, then
' ShowShareUI; shared fields carry resolve handlers and reference locations across instances.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.WindowsRuntime
Imports System.Text
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Win32.Interfaces

Namespace Win32.Classes

  ''' <summary>
  ''' Helper class for getting DataTransferManager (for sharing) running on some old Windows 10 builds.
  ''' 
  '''  The WinRT metadata files are located in C:\Windows\System32\WinMetaData. This class reflects on them and
  '''  compiles a dynamic assembly from a code snippet to use it.
  ''' </summary>
  Public Class DataTransferManagerHelper


    '-------------------------------------------------------------------------------------------------
    Public Const AREA As String = "Share"

    ''' <summary>
    ''' This is the data transfer manager ID
    ''' </summary>
    Public Const DATA_TRANSFER_MANAGER_ID As String = "a5caee9b-8708-49d1-8d36-67d25a8da00c"
    ''' <summary>
    ''' This is where runtime data files reside in the System WinMetaData folder
    ''' </summary>
    Public Const RUNTIME_PATH As String = "C:\Windows\System32\WinMetadata"
    ''' <summary>
    ''' Assembly name of the WinRT data transfer assembly
    ''' </summary>
    Public Const APPLICATION_MODEL_PATH As String = RUNTIME_PATH & "\Windows.ApplicationModel.winmd"
    ''' <summary>
    ''' Assembly name of the WinRT data storage
    ''' </summary>
    Public Const WINDOWS_STORAGE_PATH As String = RUNTIME_PATH & "\Windows.Storage.winmd"


    ''' <summary>
    ''' The activation factory cast to the interop interface; ShowShareUI reuses it with the same
    ''' window handle that Init passed to GetForWindow.
    ''' </summary>
    Private interop As IDataTransferManagerInterOp = Nothing
    ''' <summary>
    ''' Stays Zero when only the protected constructor runs; the public constructor fills it from
    ''' the form's Handle.
    ''' </summary>
    Private windowHandle As IntPtr = IntPtr.Zero


    ''' <summary>
    ''' Types found by simple name among the exported types of the reflection-only metadata
    ''' assembly; the activation factory is requested for the manager type.
    ''' </summary>
    Private typeDataTransferManager As Type = Nothing
    Private typeDataRequestedEventArgs As Type = Nothing

    ''' <summary>
    ''' Filled only by a successful snippet compile; while typeInternal is Nothing the request
    ''' handler skips file sharing.
    ''' </summary>
    Private asmInternal As Assembly = Nothing
    Private typeInternal As Type = Nothing
    ''' <summary>
    ''' Shared by every instance and appended by the namespace resolve handler each time it loads a
    ''' metadata file, so the same file can appear more than once; proCompileSnippet reads it for
    ''' compiler references.
    ''' </summary>
    Private Shared lisResolvedAssembly As List(Of Reflection.Assembly)
    ''' <summary>
    ''' Holds the reference list of the last compile without errors, so later instances reuse it
    ''' instead of rebuilding it.
    ''' </summary>
    Private Shared arrResolvedLocations As String()
    ''' <summary>
    ''' Shared, so the two static resolve handlers are attached once for all instances rather than
    ''' once per Init call.
    ''' </summary>
    Private Shared boResolveHandlersAdded As Boolean = False

    ''' <summary>
    ''' Data transfer manager for windows runtime, we use this while trying to share a file as a thumbnail without modifying the framework
    ''' </summary>
    Private objDataTransferManager As Object = Nothing

    Private boIsOperatingSystemSupported As Boolean
    Private boIsSupported As Boolean = False


    ''' <summary>
    ''' Reading frm.Handle makes WinForms create the window handle if the form has none yet, so the
    ''' manager is tied to this window.
    ''' </summary>
    Public Sub New(frm As Form)
      Me.New()
      Me.windowHandle = frm.Handle
    End Sub


    ''' <summary>
    ''' Sets the OS flag, which the IsSupported setter depends on. For example, a reported version
    ''' of 10.0.19045 passes, since its major is 10 and its build is at least 10240, and then only
    ''' the existence of the metadata file decides the flag.
    ''' </summary>
    Protected Sub New()

      Dim os = Environment.OSVersion.Version

      If (os.Major >= 10) AndAlso (os.Build >= 10240) Then

        Me.IsOperatingSystemSupported = (System.IO.File.Exists(APPLICATION_MODEL_PATH))

      Else

        Me.IsOperatingSystemSupported = False

      End If

      ' The file name is left as Nothing, so until it is set the request handler's IsNullOrEmpty
      ' check skips file sharing.
      Me.sDataPackageTitle = String.Empty
      Me.sDataPackageDescription = String.Empty
      Me.sDataPackageText = String.Empty

    End Sub

    '-------------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property DataTransferManager As Object
      Get
        Return Me.objDataTransferManager
      End Get
    End Property

    ''' <summary>
    ''' The setter writes a debug or warning log line on every assignment, so each construction logs
    ''' the OS result once.
    ''' </summary>
    Public Overridable Property IsOperatingSystemSupported As Boolean
      Get
        Return Me.boIsOperatingSystemSupported
      End Get
      Protected Set(value As Boolean)
        Me.boIsOperatingSystemSupported = value
        If (Me.boIsOperatingSystemSupported) Then
          BaseApp.Current.GlobalLogger.AppendLine(AREA, Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug, "The operating system seems to support the native share function")
        Else
          BaseApp.Current.GlobalLogger.AppendLine(AREA, Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Warning, "The operating system DOES NOT support the native share function")
        End If
      End Set
    End Property

    ''' <summary>
    ''' With both flags set and a manager present, the getter asks the manager's own late-bound
    ''' IsSupported; otherwise it returns the stored flag. The setter forces False on an unsupported
    ''' OS, so Init's True cannot take effect there.
    ''' </summary>
    Public Overridable Property IsSupported As Boolean
      Get
        If (Me.IsOperatingSystemSupported) AndAlso (Me.boIsSupported) AndAlso (Me.DataTransferManager IsNot Nothing) Then
          Return CBool(Me.DataTransferManager.IsSupported)
        Else
          Return Me.boIsSupported
        End If
      End Get
      Protected Set(value As Boolean)
        If (Me.boIsOperatingSystemSupported) Then
          Me.boIsSupported = value
        Else
          Me.boIsSupported = False
        End If
      End Set
    End Property

    '-------------------------------------------------------------------------------------------------

    Public Function Init() As Boolean

      Try
        ' Once boIsSupported is True, later Init calls do nothing and just return IsSupported.
        ' After a failure the flag stays False, so Init can be tried again.
        If (Me.IsOperatingSystemSupported) AndAlso (Not Me.boIsSupported) Then

          ' When Visual Studio is 64-bit, the App runs in 64 bit mode.  For some reason when debugging the .winmd files
          ' cause the following error:
          '
          ' System.BadImageFormatException: 
          '  WinRT information: Failed to resolve class Windows.ApplicationModel.DataTransfer.DataTransferManager.
          ' ---> System.DllNotFoundException: Unable to load DLL 'DataExchange.dll': The specified module could not be found. (Exception from HRESULT: 0x8007007E)
          '
          ' If I set the Platform to AnyCPU, then it runs always in 32 bit mode.  It only should do this when in 64-bit mode 
          ' running on a 64-bit OS.
          ' 

          ' Some assemblies will want to look into the data file to get some information, we do not have to load these assemblies, we just need to reflect on them 
          If (Not boResolveHandlersAdded) Then
          ' Resolves dependencies of reflection-only assemblies by display name, also in
          ' reflection-only context, so nothing is loaded for execution.
          AddHandler AppDomain.CurrentDomain.ReflectionOnlyAssemblyResolve, Function(sender As Object, args As ResolveEventArgs) Assembly.ReflectionOnlyLoad(args.Name)
          ' Takes the first metadata file the runtime reports for the namespace, with no extra
          ' package paths. It loads that file reflection-only, records it for the compiler
          ' references and returns it to the runtime.
          AddHandler WindowsRuntimeMetadata.ReflectionOnlyNamespaceResolve, Sub(sender As Object, args As NamespaceResolveEventArgs)
                                                                              Dim location = WindowsRuntimeMetadata.ResolveNamespace(args.NamespaceName, Enumerable.Empty(Of String)).FirstOrDefault()
                                                                              If Not (String.IsNullOrEmpty(location)) Then
                                                                                Dim asm = Assembly.ReflectionOnlyLoadFrom(location)
                                                                                If (lisResolvedAssembly Is Nothing) Then
                                                                                  lisResolvedAssembly = New List(Of Assembly) From {asm}
                                                                                Else
                                                                                  lisResolvedAssembly.Add(asm)
                                                                                End If
                                                                                args.ResolvedAssemblies.Add(asm)
                                                                              End If
                                                                            End Sub
            boResolveHandlersAdded = True
          End If

          ' A reflection-only load lets types be inspected and handed to GetActivationFactory
          ' without running code from the metadata file.
          Dim asmApplicationModel = Assembly.ReflectionOnlyLoadFrom(APPLICATION_MODEL_PATH)

          ' If no type matches, this is Nothing and GetActivationFactory throws, so the outer
          ' Catch sets IsSupported to False.
          Me.typeDataTransferManager = asmApplicationModel.GetExportedTypes().Where(Function(ty) (ty.Name = "DataTransferManager")).Select(Function(ty) ty).FirstOrDefault()

          Me.typeDataRequestedEventArgs = asmApplicationModel.GetExportedTypes().Where(Function(ty) (ty.Name = "DataRequestedEventArgs")).Select(Function(ty) ty).FirstOrDefault()

          ' The DirectCast is a COM interface cast; if the factory does not implement the interop
          ' interface it throws, and the outer Catch handles that.
          Dim activationFactory = WindowsRuntimeMarshal.GetActivationFactory(Me.typeDataTransferManager)
          Me.interop = DirectCast(activationFactory, IDataTransferManagerInterOp)
          ' Passed as the interface id that GetForWindow returns through its output argument.
          Dim riid = New Guid(DATA_TRANSFER_MANAGER_ID)
          ' Fills objDataTransferManager with the manager bound to this window handle; if it stays
          ' Nothing, Init returns False without raising an error.
          Me.interop.GetForWindow(Me.windowHandle, riid, Me.objDataTransferManager)

          If (Me.objDataTransferManager IsNot Nothing) Then

            Dim addMethod As MethodInfo
            Dim removeMethod As MethodInfo
            Dim handler As [Delegate]

            ' Looked up on the runtime type of the returned COM object. If the event is not found,
            ' IsSupported is never set to True and Init returns False.
            Dim ei As EventInfo = Me.objDataTransferManager.GetType().GetRuntimeEvent("DataRequested")
            If (ei IsNot Nothing) Then

              addMethod = ei.AddMethod
              removeMethod = ei.RemoveMethod

              ' The handler type the event expects is taken from the only parameter of its add
              ' accessor.
              Dim tyDataRequestedEventHandler = addMethod.GetParameters(0).ParameterType
              ' Captures Me, so the title, text and file name are read when the share sheet asks
              ' for data, not when Init runs.
              Dim dlgHandler As Action(Of Object, Object) = Sub(s As Object, e As Object)
                                                              Try
                                                                ' These are late-bound calls on Object, which need
                                                                ' Option Strict Off. Any failure is logged and
                                                                ' not rethrown, so the package keeps whatever was set
                                                                ' before the error.
                                                                Dim dp = e.Request.Data

                                                                dp.Properties.Title = Me.DataPackageTitle
                                                                dp.Properties.Description = Me.DataPackageDescription

                                                                If (Not (String.IsNullOrEmpty(Me.DataPackageText))) Then
                                                                  dp.SetText(Me.DataPackageText)
                                                                End If

                                                                ' A new Snippet instance is created for each
                                                                ' request. Its public instance ShareFile method
                                                                ' receives the file name and the late-bound data
                                                                ' package, and it runs only when both the file name
                                                                ' and the compiled type are present.
                                                                If (Not (String.IsNullOrEmpty(Me.DataPackageFileName))) AndAlso (Me.typeInternal IsNot Nothing) Then
                                                                  Dim objSnippet = Activator.CreateInstance(Me.typeInternal, True)
                                                                  Dim miShareFile = Me.typeInternal.GetMethod("ShareFile", BindingFlags.Instance Or BindingFlags.Public)
                                                                  If (objSnippet IsNot Nothing) AndAlso (miShareFile IsNot Nothing) Then
                                                                    miShareFile.Invoke(objSnippet, New Object() {Me.DataPackageFileName, dp})
                                                                  End If
                                                                End If

                                                              Catch ex As Exception
                                                                BaseApp.Current.GlobalLogger.Append(Me.AREA, ex)
                                                              End Try
                                                            End Sub
              ' CreateDelegate binds Action.Invoke to dlgHandler as its target and produces a
              ' delegate of the event's own handler type. Both event arguments then reach the
              ' lambda as Object.
              Dim invokeMethod = GetType(Action(Of Object, Object)).GetRuntimeMethod("Invoke", {GetType(Object), GetType(Object)})
              handler = invokeMethod.CreateDelegate(tyDataRequestedEventHandler, dlgHandler)

              ' The add lambda ignores its argument and passes the typed handler to the add
              ' accessor, returning the registration token. The remove lambda passes a token back
              ' to the remove accessor, and dlgHandler is the key the runtime keeps for the
              ' registration.
              WindowsRuntimeMarshal.AddEventHandler(Of Object)(Function(x) DirectCast(addMethod.Invoke(Me.objDataTransferManager, New Object() {handler}), EventRegistrationToken), Sub(t) removeMethod.Invoke(Me.objDataTransferManager, New Object() {t}), dlgHandler)

              ' The Boolean result is ignored, so Init reports success even when compiling fails;
              ' text sharing still works, but file sharing does not.
              proCompileSnippet()

              ' The only place Init marks success, reached only after the manager and its event
              ' were both found.
              Me.IsSupported = True

            End If
          End If

        End If


      Catch ex As Exception
        ' Any exception from the steps above ends here, so a partly set up instance reports not
        ' supported.
        Me.IsSupported = False
        BaseApp.Current.GlobalLogger.Append(Me.AREA, ex)
      End Try

      Return Me.IsSupported

    End Function

    ''' <summary>
    ''' Returns -1 as an IntPtr when Init has not succeeded or the interop call throws; otherwise it
    ''' returns the value from ShowShareUIForWindow for the stored window.
    ''' </summary>
    Public Function ShowShareUI() As IntPtr

      Dim v = CType(-1, IntPtr)

      Try
        If (Me.IsSupported) Then
          v = Me.interop.ShowShareUIForWindow(Me.windowHandle)
        End If
      Catch ex As Exception
        v = CType(-1, IntPtr)
        BaseApp.Current.GlobalLogger.Append(Me.AREA, ex)
      End Try

      Return v

    End Function

    ''' <summary>
    ''' Builds a reference list, compiles the snippet source in memory with the VB CodeDom provider,
    ''' and looks up its Snippet type. Returns True only when that type was found.
    ''' </summary>
    Protected Function proCompileSnippet() As Boolean

      Dim boCompiled = False

      Try

        ' The snippet source comes from the application's string resources under this key.
        Dim sSnippet = BaseApp.GetString("VBSnippet_DataTransferManagerHelper")

        Dim arrLocations As String() = Nothing

        ' The cache is used only when a previous compile finished without errors, because
        ' arrResolvedLocations is set only then.
        If (arrResolvedLocations Is Nothing) OrElse (arrResolvedLocations.Length = 0) Then

          ' Bare file names here are left for the compiler to find in its own framework folder.
          Dim lisAssemblyLocations As New List(Of String) From {
          "mscorlib.dll",
          "System.Runtime.dll"
        }

          ' Dynamic assemblies and assemblies without a file have no usable location and are
          ' skipped. Duplicates are dropped by file name, so a full path ending in mscorlib.dll is
          ' not added beside the bare name above.
          priAddArrayToListIfDoesNotExist(lisAssemblyLocations, AppDomain.CurrentDomain.GetAssemblies().Where(Function(a) (Not a.IsDynamic) AndAlso (Not String.IsNullOrEmpty(a.Location))).Select(Function(a) a.Location).ToArray())

          If Not (lisResolvedAssembly Is Nothing) Then
            ' Adds the metadata files loaded by the namespace resolve handler, so the snippet can
            ' compile against WinRT types.
            priAddArrayToListIfDoesNotExist(lisAssemblyLocations, lisResolvedAssembly.Where(Function(a) (Not a.IsDynamic) AndAlso (Not String.IsNullOrEmpty(a.Location))).Select(Function(a) a.Location).ToArray())
          End If

          arrLocations = lisAssemblyLocations.ToArray()
        Else
          arrLocations = arrResolvedLocations
        End If



        Dim prov = CodeDom.Compiler.CodeDomProvider.CreateProvider("VisualBasic")
        ' The compiled assembly is loaded into the current process, and warnings do not fail the
        ' build.
        Dim options = New CompilerParameters(arrLocations) With {
        .GenerateExecutable = False,
        .GenerateInMemory = True,
        .TreatWarningsAsErrors = False
      }

        Dim results = prov.CompileAssemblyFromSource(options, sSnippet)

        ' On errors, the count and each error are logged as Critical. typeInternal keeps its
        ' earlier value, which is Nothing on a first compile.
        If (results.Errors.HasErrors) Then


          BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, "Generated {0} error(s) when building the code snippet:", results.Errors.Count)
          For Each e As CodeDom.Compiler.CompilerError In results.Errors
            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, "  {0}", e.ToString)
          Next

        Else

          Me.asmInternal = results.CompiledAssembly
          ' If the compiled code defines no type named Snippet, typeInternal becomes Nothing and
          ' the method returns False, though the references are still cached.
          Me.typeInternal = Me.asmInternal.DefinedTypes.Where(Function(ty) (ty.Name = "Snippet")).Select(Function(ty) ty).FirstOrDefault()


          arrResolvedLocations = arrLocations

        End If


      Catch ex As Exception

        Me.typeInternal = Nothing

        BaseApp.Current.GlobalLogger.Append(Me.AREA, ex)
      Finally
        ' Runs on every path, so the result always reflects whether a Snippet type is now
        ' available.
        boCompiled = (Me.typeInternal IsNot Nothing)
      End Try

      Return boCompiled

    End Function

    ''' <summary>
    ''' Appends each location unless the list already holds the same string or an entry with the
    ''' same file name. For example, with a list of {"mscorlib.dll"} and an input of {any folder
    ''' ending in mscorlib.dll, x.dll}, only x.dll is added and 1 is returned. Inputs whose file
    ''' name is empty are skipped, and an exception ends the loop and returns the count so far.
    ''' </summary>
    Private Function priAddArrayToListIfDoesNotExist(ByRef lisLocations As List(Of String), ByRef sLocations As String()) As Integer

      Dim iAddedCount As Integer = 0

      Try

        If (sLocations IsNot Nothing) AndAlso (sLocations.Length > 0) Then

          For Each s In sLocations

            Dim fileName = Path.GetFileName(s)

            If Not (String.IsNullOrEmpty(fileName)) Then

              Dim boAdd = True

              For Each lisAsm In lisLocations

                If (s = lisAsm) Then
                  boAdd = False
                  Exit For
                Else
                  Dim fn = Path.GetFileName(lisAsm)
                  If (fileName = fn) Then
                    boAdd = False
                    Exit For
                  End If
                End If

              Next

              If (boAdd) Then
                If (lisLocations Is Nothing) Then
                  lisLocations = New List(Of String) From {s}
                Else
                  lisLocations.Add(s)
                End If
                iAddedCount += 1
              End If

            End If


          Next

        End If

      Catch ex As Exception


      End Try

      Return iAddedCount

    End Function

    '-------------------------------------------------------------------------------------------------

    Private sDataPackageTitle As String
    Private sDataPackageDescription As String

    Private sDataPackageText As String

    ''' <summary>
    ''' The path handed to the snippet's ShareFile on each request; while it is Nothing or empty, no
    ''' file is added to the package.
    ''' </summary>
    Private sDataPackageFileName As String


    Private Sub DataTransferManager_DataRequested(s As Object, e As Object)
      Try
        Dim dp = e.Request.Data

        dp.Properties.Title = Me.DataPackageTitle
        dp.Properties.Description = Me.DataPackageDescription

        If (Not (String.IsNullOrEmpty(Me.DataPackageText))) Then
          dp.SetText(Me.DataPackageText)
        End If

      Catch ex As Exception

      End Try

    End Sub

    '-------------------------------------------------------------------------------------------------

    Public Overridable Property DataPackageTitle As String
      Get
        Return Me.sDataPackageTitle
      End Get
      Set(value As String)
        Me.sDataPackageTitle = value
      End Set
    End Property

    Public Overridable Property DataPackageDescription As String
      Get
        Return Me.sDataPackageDescription
      End Get
      Set(value As String)
        Me.sDataPackageDescription = value
      End Set
    End Property

    Public Overridable Property DataPackageText As String
      Get
        Return Me.sDataPackageText
      End Get
      Set(value As String)
        Me.sDataPackageText = value
      End Set
    End Property

    ''' <summary>
    ''' Read inside the request handler when the share sheet asks for data, so it can be set after
    ''' Init and before the user picks a target.
    ''' </summary>
    Public Overridable Property DataPackageFileName As String
      Get
        Return Me.sDataPackageFileName
      End Get
      Set(value As String)
        Me.sDataPackageFileName = value
      End Set
    End Property

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

#End Region

  End Class

End Namespace
