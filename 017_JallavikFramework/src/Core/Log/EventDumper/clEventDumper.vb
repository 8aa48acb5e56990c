' Builds two kinds of diagnostic snapshot of the running application. GetDump renders a long
' plain-text report, and GetSystemInformation fills a dictionary with much of the same data, keyed
' by the expression that produced each value. GetDump walks its sections in a fixed order. It
' opens each section with AppendDumpTitle and fills it through AppendDumpData,
' AppendDumpDataRightAlign and AppendDumpException, all writing into one StringBuilder. Those
' helpers share three counters: TitleIndex numbers titles, DataIndex numbers rows under the
' current title, and CurrentLine counts written lines up to the EOF marker. Extension objects are
' created lazily from the event manager's type list and run in ascending Order by both public
' methods, and Dispose drops them.
Imports System.Text
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.Core.Log.EventDumper
''' <summary>
''' Disposal only clears the lazily built extension list; the dumper's other fields are plain
''' counters and flags.
''' </summary>
Public Class clEventDumper : Implements IDisposable

#Region "Common Definitions"

  ''' <summary>
  ''' The target area for this object.
  ''' </summary>
  Public Const AREA As String = "Dumper"

  ''' <summary>
  ''' The maximum length of the title.
  ''' </summary>
  Public Const SIZE_TITLE As Byte = 100

  ''' <summary>
  ''' The mx number of nested inner exception.
  ''' </summary>
  Public Const MAX_INNERS As Byte = 100

  ''' <summary>
  ''' The string representation of Null values.
  ''' </summary>
  Public Const NULL_VALUE As String = "<null>"

  ''' <summary>
  ''' The string representation of Nothing values.
  ''' </summary>
  Public Const NOTHING_VALUE As String = "<nothing>"

  ''' <summary>
  ''' The dump format for second values.
  ''' </summary>
  Public Const SECOND_MASK As String = "{0:#,0} (in seconds)"

  ''' <summary>
  ''' The dump format for memory values.
  ''' </summary>
  Public Const MEMORY_MASK As String = "{0:#,0} (in bytes)"

  ''' <summary>
  ''' The dump format for memory values with total bytes.
  ''' </summary>
  Public Const MEMORY_MASK_OF As String = "{0:#,0} / {1:#,0} (in bytes)"

  ''' <summary>
  ''' Gets or sets the current title index.
  ''' </summary>
  Public Property TitleIndex() As Integer
    Get
      Return iTitleIndex
    End Get
    Protected Set(value As Integer)
      iTitleIndex = value
    End Set
  End Property
  ''' <summary>
  ''' Backing store for TitleIndex. AppendDumpTitle increments it for each non-empty title, and
  ''' GetDump resets it to 0 at the start. The thread and process sections temporarily overwrite it
  ''' with an OS ID, so their rows print that ID as their prefix.
  ''' </summary>
  Private iTitleIndex As Integer = 0

  ''' <summary>
  ''' Gets or sets the current data index.
  ''' </summary>
  Public Property DataIndex() As Integer
    Get
      Return iDataIndex
    End Get
    Protected Set(value As Integer)
      iDataIndex = value
    End Set
  End Property
  ''' <summary>
  ''' Backing store for DataIndex. AppendDumpTitle resets it to 0, and every numbered row increments
  ''' it before printing, so the first row under a title shows 001. The process section also parks
  ''' it at -2 or -1 to record how far a process's rows got when a Win32Exception arrives.
  ''' </summary>
  Private iDataIndex As Integer = 0

  ''' <summary>
  ''' Gets the current line in the string containing the dump.
  ''' </summary>
  Public Property CurrentLine() As Integer
    Get
      Return iCurrentLine
    End Get
    Friend Set(value As Integer)
      iCurrentLine = value
    End Set
  End Property
  ''' <summary>
  ''' Backing store for CurrentLine. GetDump raises it to 1 when it is 0, and every helper adds one
  ''' for each line it ends. The Finally of GetDump prints CurrentLine + 1 in the EOF marker and
  ''' then sets it back to 0.
  ''' </summary>
  Private iCurrentLine As Integer

#End Region

  ''' <summary>
  ''' Generate a complete, friendly string that can be saved and viewed in any Text viewer application.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetDump() As String
    'Allocate the Dump output.
    Dim _sbOutput As New System.Text.StringBuilder(32767)

    ' The 32767 capacity is only a starting size, and the builder grows as needed. The sections
    ' below run in a fixed order. An exception not absorbed by an inner handler skips all
    ' remaining sections and is written as an exception section. Whether or not that happens, the
    ' Finally appends the closing title and EOF line, resets CurrentLine and stops the watch.
    Try
      'Initialize the counters.
      BaseApp.Current.GlobalLogger.WatchStart(AREA, "Procedure GetDump() started.")

      'Init some variables.
      Dim _lisExtensions As List(Of IGlobalLoggerDumper) = Nothing
      ' These two count the extension write handlers that ran and those that returned True. They
      ' are printed later as handled/handlers in the session statistics.
      Dim _intHandlers As Integer = 0
      Dim _intHandled As Integer = 0
      ' Holds the section's title number while the thread and process sections overwrite
      ' TitleIndex with OS IDs, so it can be restored afterwards.
      Dim _intCurrentTitleIndex As Integer = 0
      ' These three values are read once so that each can be tested for empty and replaced with
      ' NOTHING_VALUE in the Operating System section.
      Dim _strVCProductVersion As String = BaseApp.Current.EventMan.VCProductVersion
      Dim _strCRProductVersion As String = BaseApp.Current.EventMan.CRProductVersion
      Dim _strCRPrintJobLimit As String = BaseApp.Current.EventMan.CRPrintJobLimit.ToString

      'Zerofyng.
      Me.TitleIndex = 0
      ' Together with the TitleIndex reset, this makes the first title of every dump number 1 and
      ' its first row 001. CurrentLine is not reset here; it is only raised from 0 to 1, because
      ' the Finally below zeroes it.
      Me.DataIndex = 0

      'Set the starting line.
      If Me.CurrentLine = 0 Then Me.CurrentLine = 1

      'Do one more dump.
      BaseApp.Current.EventMan.CounterDumps += 1

      'OK, gather the info.
      'Application data.
      Me.AppendDumpTitle(_sbOutput, "Application Data", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
      ' Every title below passes the watch's elapsed time as its extension, so each header shows
      ' how long the dump had taken when that section began. Boolean and numeric arguments in
      ' these rows reach the String parameter of AppendDumpData through Visual Basic's implicit
      ' conversion.
      Me.AppendDumpData(_sbOutput, "Assembly Name", My.Application.Info.AssemblyName)
      Me.AppendDumpData(_sbOutput, "Company Name", My.Application.Info.CompanyName)
      Me.AppendDumpData(_sbOutput, "Directory Path", My.Application.Info.DirectoryPath)
      Me.AppendDumpData(_sbOutput, "Product Name", BaseApp.Current.PublicName)
      Me.AppendDumpData(_sbOutput, "Version", My.Application.Info.Version.ToString)
      Me.AppendDumpData(_sbOutput, "Culture", My.Application.Culture.ToString)
      Me.AppendDumpData(_sbOutput, "UI Culture", My.Application.UICulture.ToString)
      ' Only the profile row is conditional. The three connection rows below index BaseApp.Current
      ' with ConnectionKey whether or not it is empty.
      If Not String.IsNullOrEmpty(BaseApp.Current.ConnectionKey) Then
        Me.AppendDumpData(_sbOutput, "Connection Profile", BaseApp.Current.ConnectionKey)
      End If
      ' The connection string goes through MaskConnectionString, so Password and Pwd entries are
      ' removed before it reaches the text.
      Me.AppendDumpData(_sbOutput, "Connection", MaskConnectionString(BaseApp.Current(BaseApp.Current.ConnectionKey).MyConnection.ConnectionString))
      Me.AppendDumpData(_sbOutput, "Database version", BaseApp.Current(BaseApp.Current.ConnectionKey).Version)
      Me.AppendDumpData(_sbOutput, "Required database version", BaseApp.Current(BaseApp.Current.ConnectionKey).VersionRequired)
      Me.AppendDumpData(_sbOutput, "Command Line", System.Environment.CommandLine)
      Me.AppendDumpData(_sbOutput, "64 Bit Process", System.Environment.Is64BitProcess)

      'Computer data.
      Me.AppendDumpTitle(_sbOutput, "Computer Data", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
      Me.AppendDumpData(_sbOutput, "Name", My.Computer.Name)
      Me.AppendDumpData(_sbOutput, "Processor Count", System.Environment.ProcessorCount)
      ' Shows the available amount before the total. For example, 2147483648 and 8589934592 format
      ' as "2,147,483,648 / 8,589,934,592 (in bytes)" with en-US group separators.
      Me.AppendDumpData(_sbOutput, "Physical Memory", String.Format(MEMORY_MASK_OF, My.Computer.Info.AvailablePhysicalMemory, My.Computer.Info.TotalPhysicalMemory))
      Me.AppendDumpData(_sbOutput, "Virtual Memory", String.Format(MEMORY_MASK_OF, My.Computer.Info.AvailableVirtualMemory, My.Computer.Info.TotalVirtualMemory))
      ' Each screen adds six rows to the same Computer Data section, numbered on from the rows
      ' before them. The rows carry no screen index, so screens are told apart by their order and
      ' by Screen Name.
      For Each _scr As System.Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
        Me.AppendDumpData(_sbOutput, "Screen Name", _scr.DeviceName)
        Me.AppendDumpData(_sbOutput, "Primary", _scr.Primary)
        Me.AppendDumpData(_sbOutput, "Screen Top", _scr.Bounds.Top)
        Me.AppendDumpData(_sbOutput, "Screen Left", _scr.Bounds.Left)
        Me.AppendDumpData(_sbOutput, "Screen Width", _scr.Bounds.Width)
        Me.AppendDumpData(_sbOutput, "Screen Height", _scr.Bounds.Height)
      Next
      Me.AppendDumpData(_sbOutput, "DpiAwareness", BaseApp.DpiAwareness)

      'Operating System data.
      Me.AppendDumpTitle(_sbOutput, "Operating System", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
      Me.AppendDumpData(_sbOutput, "OS Full Name", My.Computer.Info.OSFullName)
      Me.AppendDumpData(_sbOutput, "OS Platform", My.Computer.Info.OSPlatform)
      Me.AppendDumpData(_sbOutput, "OS Version", My.Computer.Info.OSVersion)
      Me.AppendDumpData(_sbOutput, "OS 64 Bit", System.Environment.Is64BitOperatingSystem)
      Me.AppendDumpData(_sbOutput, ".NET Framework Name", BaseApp.Current.EventMan.NETProductName)
      Me.AppendDumpData(_sbOutput, ".NET Framework Version", BaseApp.Current.EventMan.NETProductVersion)
      ' A missing version object or an empty string is printed as NOTHING_VALUE. This keeps the
      ' numbered row instead of letting it collapse into a bare label.
      Me.AppendDumpData(_sbOutput, "Internet Explorer Version", If(BaseApp.Current.EventMan.IEVersion Is Nothing, NOTHING_VALUE, BaseApp.Current.EventMan.IEVersion.ToString))
      Me.AppendDumpData(_sbOutput, "Visual C++ Redist. version", If(String.IsNullOrEmpty(_strVCProductVersion), NOTHING_VALUE, _strVCProductVersion))
      Me.AppendDumpData(_sbOutput, "Crystal Report RT version", If(String.IsNullOrEmpty(_strCRProductVersion), NOTHING_VALUE, _strCRProductVersion))
      Me.AppendDumpData(_sbOutput, "Crystal Report RT Print Job Limit", If(String.IsNullOrEmpty(_strCRPrintJobLimit), NOTHING_VALUE, _strCRPrintJobLimit))
      Me.AppendDumpData(_sbOutput, "Has Shutdown Started", System.Environment.HasShutdownStarted)

      'Windows User data.
      Dim _wiOwned As System.Security.Principal.WindowsIdentity = Nothing
      ' Any exception in the identity section ends it quietly, keeping the rows already written,
      ' and the dump moves on to Last Error. The Finally disposes only the identity returned by
      ' GetCurrent. The identity borrowed from the thread principal is left alone.
      Try
        'Windows User data.
        Me.AppendDumpTitle(_sbOutput, "Windows User Data", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)

        Dim _wiCurrent As System.Security.Principal.WindowsIdentity = Nothing

        ' The thread principal is preferred when it is an authenticated WindowsIdentity. Otherwise
        ' the process token is read through GetCurrent, and the Identity row records which source
        ' was used.
        If System.Threading.Thread.CurrentPrincipal.Identity.IsAuthenticated AndAlso (TypeOf System.Threading.Thread.CurrentPrincipal.Identity Is System.Security.Principal.WindowsIdentity) Then
          _wiCurrent = DirectCast(System.Threading.Thread.CurrentPrincipal.Identity, System.Security.Principal.WindowsIdentity)
          Me.AppendDumpData(_sbOutput, "Identity", "Current Thread")
        Else
          _wiCurrent = System.Security.Principal.WindowsIdentity.GetCurrent
          _wiOwned = _wiCurrent
          Me.AppendDumpData(_sbOutput, "Identity", "Current Windows Session")
        End If

        If _wiCurrent IsNot Nothing Then
          Me.AppendDumpData(_sbOutput, "Is Authenticated", _wiCurrent.IsAuthenticated)
          If _wiCurrent.IsAuthenticated Then
            Me.AppendDumpData(_sbOutput, "Name", _wiCurrent.Name)
            Me.AppendDumpData(_sbOutput, "Authentication Type:", _wiCurrent.AuthenticationType)
            Me.AppendDumpData(_sbOutput, "Is Anonymous", _wiCurrent.IsAnonymous)
            Me.AppendDumpData(_sbOutput, "Is Guest", _wiCurrent.IsGuest)
            Me.AppendDumpData(_sbOutput, "Is System", _wiCurrent.IsSystem)
            Me.AppendDumpData(_sbOutput, "Owner SID", _wiCurrent.Owner.ToString)
            Me.AppendDumpData(_sbOutput, "User SID", _wiCurrent.User.ToString)
            Me.AppendDumpData(_sbOutput, "Impersonation Level", _wiCurrent.ImpersonationLevel.ToString)

            ' Windows SID Groups.
            Me.AppendDumpTitle(_sbOutput, "Windows User Groups", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
            ' Each group SID is translated to an NTAccount name and printed as SID and account. If
            ' a SID cannot be mapped, Translate throws, which ends the rest of this section
            ' through the Catch below.
            For Each _irfGroup As System.Security.Principal.IdentityReference In _wiCurrent.Groups
              Dim _irfUser As System.Security.Principal.IdentityReference = _irfGroup.Translate(GetType(System.Security.Principal.NTAccount))
              If _irfUser IsNot Nothing Then
                Me.AppendDumpData(_sbOutput, _irfGroup.ToString, _irfUser.Value.ToString)
              Else
                ' If the translation gives Nothing, the SID alone is written as an unnumbered raw
                ' line.
                Me.AppendDumpData(_sbOutput, _irfGroup.ToString)
              End If
            Next
          End If
        End If
      Catch _ex As Exception
        'No data caught.
      Finally
        If _wiOwned IsNot Nothing Then _wiOwned.Dispose()
      End Try

      'Last error data.
      Me.AppendDumpTitle(_sbOutput, "Last Error", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
      Me.AppendDumpData(_sbOutput, "Date Stamp", BaseApp.Current.EventMan.LastError.dtStamp.ToString)
      Me.AppendDumpData(_sbOutput, "ID", BaseApp.Current.EventMan.LastError.IDRif.ToString)
      Me.AppendDumpData(_sbOutput, "Title WIN", BaseApp.Current.EventMan.LastError.TitleWIN)
      Me.AppendDumpData(_sbOutput, "Title Prompt", BaseApp.Current.EventMan.LastError.TitlePrompt)
      Me.AppendDumpData(_sbOutput, "Original Prompt", BaseApp.Current.EventMan.LastError.OriginalPrompt)
      ' A single space counts as a non-empty value, so the label gets a numbered row with a
      ' blank-looking value. The prompt itself follows as tab-indented raw lines, which keeps
      ' multiline text readable.
      Me.AppendDumpData(_sbOutput, "Displayed Prompt", " ")
      Me.AppendDumpData(_sbOutput, BaseApp.Current.EventMan.LastError.DisplayedPrompt)
      Me.AppendDumpData(_sbOutput, "Button Pressed", BaseApp.Current.EventMan.LastError.ButtonPressed.ToString)
      Me.AppendDumpData(_sbOutput, "WIN Style", BaseApp.Current.EventMan.LastError.WinStyle.ToString)
      Me.AppendDumpData(_sbOutput, "Severity", BaseApp.Current.EventMan.LastError.Severity.ToString)
      ' Uses the same label-then-raw-lines pattern as Displayed Prompt, for multiline debug text.
      Me.AppendDumpData(_sbOutput, "Debug Info", " ")
      Me.AppendDumpData(_sbOutput, BaseApp.Current.EventMan.LastError.DebugInfo)
      Me.AppendDumpData(_sbOutput, "Area", BaseApp.Current.EventMan.LastError.Area)
      ' AppendDumpException opens its own numbered titles, so the Stack Trace title below takes
      ' the next number after them.
      If BaseApp.Current.EventMan.LastError.LastException IsNot Nothing Then
        Me.AppendDumpException(_sbOutput, BaseApp.Current.EventMan.LastError.LastException, "Last Error Exception")
      End If

      'Stack Trace Data.
      Me.AppendDumpTitle(_sbOutput, "Current System.Environment.StackTrace", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
      ' This is the stack of the thread running GetDump, written line by line without row numbers.
      Me.AppendDumpData(_sbOutput, System.Environment.StackTrace)

      'Extensions.
      Try
        ' Only extensions with a positive Order and a WriteHandler run, in ascending Order. LINQ
        ' OrderBy is stable, so equal Orders keep their list order. Each handler writes into the
        ' same builder, and its Boolean result feeds the handled count. A handler that throws
        ' stops the rest and is dumped as a Dumper Extension Exception section.
        If Me.ExtensionInstances IsNot Nothing AndAlso Me.ExtensionInstances.Count > 0 Then
          For Each _cExt As absEventDumperExtensionBase In Me.ExtensionInstances.Where(Function(cExt As absEventDumperExtensionBase)
                                                                                         Return cExt.Order > 0 AndAlso cExt.WriteHandler IsNot Nothing
                                                                                       End Function).OrderBy(Function(cExt As absEventDumperExtensionBase)
                                                                                                               Return cExt.Order
                                                                                                             End Function)
            _intHandlers += 1
            If _cExt.WriteHandler(_sbOutput) Then _intHandled += 1
          Next
        End If
      Catch _ex As Exception
        Me.AppendDumpException(_sbOutput, _ex, "Dumper Extension Exception")
      End Try

      'This part should be last because it is needed to avoid an infinite loop in case of loggers wants to dump this.
      'Open forms info.
      Me.AppendDumpTitle(_sbOutput, "Application Forms", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
      ' Each open form is listed by Name and caption. Forms implementing IGlobalLoggerDumper are
      ' also collected so their content can be written in the Logs section near the end.
      For Each _frmOpened As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
        Me.AppendDumpData(_sbOutput, _frmOpened.Name, _frmOpened.Text)
        If TypeOf _frmOpened Is IGlobalLoggerDumper Then
          If _lisExtensions Is Nothing Then
            _lisExtensions = New List(Of IGlobalLoggerDumper) From {
              DirectCast(_frmOpened, IGlobalLoggerDumper)
            }
          Else
            _lisExtensions.Add(DirectCast(_frmOpened, IGlobalLoggerDumper))
          End If
        End If
      Next

      'Some internal logging feedback values.
      Me.AppendDumpTitle(_sbOutput, "Event Manager Session Statistics", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
      ' These counters come from the event manager. Dumps already includes the increment made at
      ' the start of this call.
      Me.AppendDumpData(_sbOutput, "Generated", BaseApp.Current.EventMan.CounterGenerated)
      Me.AppendDumpData(_sbOutput, "Saved", BaseApp.Current.EventMan.CounterSaved)
      Me.AppendDumpData(_sbOutput, "Displayed", BaseApp.Current.EventMan.CounterDisplayed)
      Me.AppendDumpData(_sbOutput, "Security Errors", BaseApp.Current.EventMan.CounterAccessErrors)
      Me.AppendDumpData(_sbOutput, "Handled Exceptions", BaseApp.Current.EventMan.CounterExHandled)
      Me.AppendDumpData(_sbOutput, "Unhandled Exceptions", BaseApp.Current.EventMan.CounterExUnHandled)
      Me.AppendDumpData(_sbOutput, "Dumps", BaseApp.Current.EventMan.CounterDumps)
      ' For example, three handlers run with two returning True prints "2/3".
      Me.AppendDumpData(_sbOutput, "Current Dump Extensions", String.Format("{0}/{1}", _intHandled, _intHandlers))

      'package assemblies infos.
      'let's start with the list of idependent assemblies with their outside names and versions.
      Dim _sbAssembly As StringBuilder = Nothing
      Dim _sbLibraries As StringBuilder = Nothing
      ' Only DLLs directly in the application folder are scanned. Each one is loaded with
      ' Assembly.LoadFile. Managed assemblies become aligned rows in the Assembly List, and files
      ' that fail to load or describe are listed by full path in the Library List. Both lists are
      ' built in side builders and copied into the output after the loop.
      Dim _arrFiles() As String = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath, "*.dll")
      If _arrFiles IsNot Nothing AndAlso _arrFiles.Length > 0 Then
        For Each _srcFile As String In _arrFiles
          Dim _sbItem As StringBuilder = Nothing

          Try
            Dim _asmData As System.Reflection.Assembly = System.Reflection.Assembly.LoadFile(_srcFile)
            If _asmData IsNot Nothing Then
              Dim _asmName As System.Reflection.AssemblyName = _asmData.GetName
              If _asmName IsNot Nothing Then
                ' Columns line up with the header built below. The version is right-aligned in 12
                ' characters, and the flags are padded to 100 minus the name length. For any name
                ' under 100 characters the row is therefore 12 + 3 + name + 1 + (100 - name) = 116
                ' characters, matching 12 + 8 + 96 in the header.
                Dim _strVersion As String = _asmName.Version.ToString.PadLeft(12)
                Dim _intLength As Integer = 100 - _asmName.Name.Length
                Dim _kind As System.Reflection.PortableExecutableKinds = Reflection.PortableExecutableKinds.NotAPortableExecutableImage
                Dim _imagefile As System.Reflection.ImageFileMachine = Reflection.ImageFileMachine.I386
                Dim _sbFlags As New StringBuilder(512)

                ' GetPEKind fills both ByRef variables, replacing the defaults set above.
                _asmData.ManifestModule.GetPEKind(_kind, _imagefile)

                ' Flags can combine. An IL-only assembly marked 32-bit-required reports both
                ' ILOnly and Required32Bit and prints "(x86) (any) ", while a plain IL-only
                ' assembly prints "(any) ".
                If _kind = Reflection.PortableExecutableKinds.NotAPortableExecutableImage Then
                  _sbFlags.Append("(none) ")
                Else
                  If _kind.HasFlag(Reflection.PortableExecutableKinds.Required32Bit) Then
                    _sbFlags.Append("(x86) ")
                  End If
                  If _kind.HasFlag(Reflection.PortableExecutableKinds.PE32Plus) Then
                    _sbFlags.Append("(x64) ")
                  End If
                  If _kind.HasFlag(Reflection.PortableExecutableKinds.Unmanaged32Bit) Then
                    _sbFlags.Append("(unmanaged) ")
                  End If
                  If _kind.HasFlag(Reflection.PortableExecutableKinds.ILOnly) Then
                    _sbFlags.Append("(any) ")
                  End If
                End If

                _sbItem = New StringBuilder(512)
                _sbItem.AppendFormat("{0} - {1} {2}", _strVersion, _asmName.Name, If(_intLength > 0, _sbFlags.ToString.PadLeft(_intLength), _sbFlags.ToString))
              End If
            End If
          Catch _ex As Exception
            ' Any failure leaves _sbItem Nothing, including a DLL that LoadFile rejects as
            ' unmanaged, so the file goes to the Library List. The same happens if the assembly or
            ' its name comes back Nothing.
            _sbItem = Nothing
          End Try

          If _sbItem Is Nothing Then
            If _sbLibraries Is Nothing Then _sbLibraries = New StringBuilder(1024)
            _sbLibraries.Append(vbTab)
            _sbLibraries.AppendLine(_srcFile)

            ' The line is counted now because the side builder's text is later appended straight
            ' to the output. That path bypasses the helpers that normally count lines.
            Me.CurrentLine += 1
          Else
            If _sbAssembly Is Nothing Then
              ' The header row is written once, when the first managed assembly is found.
              _sbAssembly = New StringBuilder(32767)

              _sbAssembly.Append(vbTab)
              _sbAssembly.AppendFormat("{0} - Name {1}", "Version".PadLeft(12), "PEKind ".PadLeft(96))
              _sbAssembly.AppendLine()
            End If
            _sbAssembly.Append(vbTab)
            _sbAssembly.AppendLine(_sbItem.ToString)

            Me.CurrentLine += 1
          End If
        Next
      End If

      'NOTE: Both library and assemblies list contains loaded files in application folder and they are only valid in NORMAL application bootstrapping.
      If _sbAssembly IsNot Nothing Then
        ' Each list gets a title only when it has entries, so a folder without DLLs produces
        ' neither section.
        Me.AppendDumpTitle(_sbOutput, "Assembly List", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
        _sbOutput.Append(_sbAssembly.ToString)
      End If

      'WARNING: Library list is valid in Launcher version only.
      If _sbLibraries IsNot Nothing Then
        Me.AppendDumpTitle(_sbOutput, "Library List", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
        _sbOutput.Append(_sbLibraries.ToString)
      End If

      'Thread list info.
      _intCurrentTitleIndex = Me.TitleIndex
      ' TitleIndex is restored in the Finally because the loop replaces it with thread IDs;
      ' without that, the next section's title would be numbered after the last thread ID. For
      ' example, if Application Threads is title 12, thread rows read like 4512.001, and the next
      ' title is 13.
      Try
        Dim _prcThreads As ProcessThreadCollection = Process.GetCurrentProcess.Threads
        If _prcThreads IsNot Nothing AndAlso _prcThreads.Count > 0 Then
          Me.AppendDumpTitle(_sbOutput, "Application Threads", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
          _intCurrentTitleIndex = Me.TitleIndex

          ' The process name is written as a raw, unnumbered line heading the thread blocks.
          Me.AppendDumpData(_sbOutput, Process.GetCurrentProcess.ProcessName)
          For Each _ptdThread As System.Diagnostics.ProcessThread In _prcThreads
            ' Each thread block restarts numbering at 001 under the thread's ID. The format {0:00}
            ' only sets a minimum of two digits, so longer IDs print in full.
            Me.DataIndex = 0
            Me.TitleIndex = _ptdThread.Id

            Me.AppendDumpData(_sbOutput, "ID", Me.TitleIndex)
            Me.AppendDumpData(_sbOutput, "Base Priority", _ptdThread.BasePriority)
            Me.AppendDumpData(_sbOutput, "Current Priority", _ptdThread.CurrentPriority)
            Me.AppendDumpData(_sbOutput, "Thread State", _ptdThread.ThreadState.ToString)
            Me.AppendDumpData(_sbOutput, "Total Processor Time (seconds)", String.Format(SECOND_MASK, _ptdThread.TotalProcessorTime.TotalSeconds))
            Me.AppendDumpData(_sbOutput, "User Processor Time (seconds)", String.Format(SECOND_MASK, _ptdThread.UserProcessorTime.TotalSeconds))
            Me.AppendDumpData(_sbOutput, "Start Time", _ptdThread.StartTime.ToString)

            ' A blank line separates thread blocks.
            Me.AppendDumpData(_sbOutput)
          Next
        End If
      Catch _ex As Exception
        'Oops!
        Me.TitleIndex = _intCurrentTitleIndex
        ' The title number is put back before the exception section so its titles continue the
        ' dump's numbering. It is then captured again so the Finally does not roll those titles
        ' back.
        Me.AppendDumpException(_sbOutput, _ex, "Application Threads Exception")
        _intCurrentTitleIndex = Me.TitleIndex
      Finally
        Me.TitleIndex = _intCurrentTitleIndex
      End Try

      'Local process list.
      _intCurrentTitleIndex = Me.TitleIndex
      ' Kept apart from the filtered array so the Finally can dispose every Process returned,
      ' including the svchost entries that the filter drops.
      Dim _arrAllProcesses() As Process = Nothing
      Try
        _arrAllProcesses = Process.GetProcesses
        Dim _lstProcesses() As Process = _arrAllProcesses.
                                           Where(Function(prc As Process) As Boolean
                                                   Return prc.ProcessName <> "svchost"
                                                 End Function).
                                           OrderByDescending(Function(prc As Process) As Integer
                                                               ' Processes named "Jallavik*" sort first, ahead of
                                                               ' every real PID. All other processes follow by
                                                               ' descending Id, and svchost entries are dropped by
                                                               ' the filter above.
                                                               If prc.ProcessName.StartsWith("Jallavik") Then
                                                                 'Set this process to the highest PID.
                                                                 Return Integer.MaxValue
                                                               Else
                                                                 Return prc.Id
                                                               End If
                                                             End Function).
                                           ToArray
        If _lstProcesses IsNot Nothing AndAlso _lstProcesses.Length > 0 Then
          Dim _blnException As Boolean = False

          Me.AppendDumpTitle(_sbOutput, "Selection Of Local Processes", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
          ' Captured after the title, so the restore in the Finally goes back to this section's
          ' number rather than to the last process ID.
          _intCurrentTitleIndex = Me.TitleIndex

          For Each _prcItem As Process In _lstProcesses
            ' DataIndex marks progress for the Win32Exception handler. The value -2 means the
            ' failure came before TitleIndex took the process ID, and nothing is reported. The
            ' value -1 means the failure came after the ID but before any numbered row. A value of
            ' 0 or more means the row numbered DataIndex + 1 failed. For example, if Responding
            ' throws, the ID row has made DataIndex 0, so the message names index 1, the number
            ' the Status row would have had.
            Me.DataIndex = -2

            Try
              Me.TitleIndex = _prcItem.Id
              Me.DataIndex = -1

              ' The ID row that follows raises DataIndex from -1 to 0, so it prints as 000 and the
              ' later rows start at 001.
              Me.AppendDumpData(_sbOutput, _prcItem.ProcessName)
              Me.AppendDumpData(_sbOutput, "ID", Me.TitleIndex)
              Me.AppendDumpData(_sbOutput, "Status", If(_prcItem.Responding, "Running", "Not Responding"))
              ' The trailing space keeps the value non-empty, so a process without a main window
              ' still gets a numbered row instead of a bare label.
              Me.AppendDumpData(_sbOutput, "Main Window Title", _prcItem.MainWindowTitle & " ")
              Me.AppendDumpData(_sbOutput, "Physical Memory Usage", String.Format(MEMORY_MASK, _prcItem.WorkingSet64))
              Me.AppendDumpData(_sbOutput, "Base Priority", _prcItem.BasePriority)

              ' Once a Win32Exception has occurred, the detailed properties are skipped for each
              ' following process. A process whose name starts with "Jallavik", or is "sqlservr",
              ' clears the flag, so details are tried again from it onward until the next
              ' exception.
              If _blnException Then
                _blnException = Not _prcItem.ProcessName.StartsWith("Jallavik") AndAlso _prcItem.ProcessName <> "sqlservr"
              End If

              ' These properties need access to the process and can raise a Win32Exception for
              ' processes the current user cannot open.
              If Not _blnException Then
                Me.AppendDumpData(_sbOutput, "Priority Class", _prcItem.PriorityClass.ToString & " ")
                Me.AppendDumpData(_sbOutput, "User Processor Time", String.Format(SECOND_MASK, _prcItem.UserProcessorTime.TotalSeconds))
                Me.AppendDumpData(_sbOutput, "Privileged Processor Time", String.Format(SECOND_MASK, _prcItem.PrivilegedProcessorTime.TotalSeconds))
                Me.AppendDumpData(_sbOutput, "Total Processor Time", String.Format(SECOND_MASK, _prcItem.TotalProcessorTime.TotalSeconds))
                Me.AppendDumpData(_sbOutput, "Paged System Memory Size", String.Format(MEMORY_MASK, _prcItem.PagedSystemMemorySize64))
                Me.AppendDumpData(_sbOutput, "Paged Memory Size", String.Format(MEMORY_MASK, _prcItem.PagedMemorySize64))
                Me.AppendDumpData(_sbOutput, "Start Time", _prcItem.StartTime.ToString)
              End If
            Catch _ex As System.ComponentModel.Win32Exception
              ' Only Win32Exception is handled per process. Any other exception still runs the
              ' Finally's blank line, then leaves the loop and is written by the outer Catch as a
              ' Local Processes Exception section.
              If Me.DataIndex = -1 Then
                Me.AppendDumpData(_sbOutput, String.Format("Exception For Process With ID {0}", Me.TitleIndex), String.Format("{0} (Native Error Code: {1})", _ex.Message, _ex.NativeErrorCode.ToString))
              ElseIf Me.DataIndex >= 0 Then
                Me.AppendDumpData(_sbOutput, String.Format("Exception For Property With index {0}", Me.DataIndex + 1), String.Format("{0} (Native Error Code: {1})", _ex.Message, _ex.NativeErrorCode.ToString))
              End If

              ' Setting the flag makes the following processes skip the detailed rows until the
              ' check above clears it.
              _blnException = True
            Finally
              ' Every process block ends with a blank line, whether it failed or not.
              Me.AppendDumpData(_sbOutput)
            End Try
          Next
        End If
      Catch _ex As Exception
        'Oops!
        Me.TitleIndex = _intCurrentTitleIndex
        Me.AppendDumpException(_sbOutput, _ex, "Local Processes Exception")
        _intCurrentTitleIndex = Me.TitleIndex

      Finally
        Me.TitleIndex = _intCurrentTitleIndex
        ' This also runs when GetProcesses itself failed, in which case the array is still
        ' Nothing.
        If _arrAllProcesses IsNot Nothing Then
          For Each _prcAll As Process In _arrAllProcesses
            _prcAll.Dispose()
          Next
        End If
      End Try

      'Extensions.
      If _lisExtensions IsNot Nothing AndAlso _lisExtensions.Count > 0 Then
        ' The Logs section is written only when at least one open form implemented
        ' IGlobalLoggerDumper. Each form gets its own title from DumpTitle and its DumpContent as
        ' raw lines. An empty DumpTitle consumes no title number and leaves only the elapsed time
        ' and the separator.
        Me.AppendDumpTitle(_sbOutput, "Logs", BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
        For Each _icdItem As IGlobalLoggerDumper In _lisExtensions
          If _icdItem IsNot Nothing Then
            Me.AppendDumpTitle(_sbOutput, _icdItem.DumpTitle, BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
            Me.AppendDumpData(_sbOutput, _icdItem.DumpContent)
          End If
        Next
      End If

    Catch _ex As Exception
      'Exception handling.
      Me.AppendDumpException(_sbOutput, _ex, "Durante la generazione di questo log si sono verificate ulteriori eccezioni")

    Finally
      ' An empty title consumes no number and writes only the right-aligned elapsed time and the
      ' separator.
      Me.AppendDumpTitle(_sbOutput, String.Empty, BaseApp.Current.GlobalLogger.WatchElapsedTimeSpan(AREA).ToString)
      ' With an empty value, AppendDumpDataRightAlign takes its multiline branch. Because the text
      ' ends in "EOF", it gets no line break and no count, so the dump ends without a trailing
      ' newline. For example, CurrentLine 1234 prints "1,235 - EOF" right-aligned to column 200.
      Me.AppendDumpDataRightAlign(_sbOutput, String.Format("{0:#,0} - EOF", Me.CurrentLine + 1))
      ' Zeroing lets the next GetDump restart the count at 1.
      Me.CurrentLine = 0
      BaseApp.Current.GlobalLogger.WatchStop(AREA, "Procedure GetDump() ended.")
    End Try

    'Finished.
    Return _sbOutput.ToString
  End Function

  ''' <summary>
  ''' Query basic system info. The result is a dictionary list containing standard system info suitable for remote report.
  ''' </summary>
  ''' <returns>A dictionary of string as key with all supported analog values.</returns>
  ''' <remarks></remarks>
  Public Function GetSystemInformation() As System.Collections.Generic.IDictionary(Of String, Object)
    'This constant define the initial capacity of the dictionary.
    Const MAX_ITEMS As Byte = 35

    'initialization.
    Dim _rtnValue As Dictionary(Of String, Object) = New Dictionary(Of String, Object)(MAX_ITEMS)

    'begin of execution.
    Try
      'one more for statistics.
      BaseApp.Current.EventMan.CounterDumps += 1

      'basic time stamp.
      _rtnValue.Add("Now.UTCUnixTimeStamp", Time.TimeUtils.FromDateTimeToUTCUnixTimeStamp(Now))

      '1. Base application information.
      _rtnValue.Add("My.Application.Info.AssemblyName", My.Application.Info.AssemblyName)
      ' Keys spell out the expression each value came from, and values keep their native types
      ' rather than strings. Dictionary.Add throws on a repeated key. Any exception here is
      ' swallowed by the outer Catch, which then returns the entries added up to that point.
      _rtnValue.Add("My.Application.Info.CompanyName", My.Application.Info.CompanyName)
      _rtnValue.Add("My.Application.Info.DirectoryPath", My.Application.Info.DirectoryPath)
      _rtnValue.Add("My.Application.Info.ProductName", BaseApp.Current.PublicName)
      _rtnValue.Add("My.Application.Info.Version.ToString", My.Application.Info.Version.ToString)
      _rtnValue.Add("My.Application.Culture.ToString", My.Application.Culture.ToString)
      _rtnValue.Add("My.Application.UICulture.ToString", My.Application.UICulture.ToString)
      If Not String.IsNullOrEmpty(BaseApp.Current.ConnectionKey) Then
        _rtnValue.Add("BaseApp.Current.ConnectionKey", BaseApp.Current.ConnectionKey)
      End If
      _rtnValue.Add("BaseApp.Current.ConnectionMan.MyConnection.ConnectionString", MaskConnectionString(BaseApp.Current(BaseApp.Current.ConnectionKey).MyConnection.ConnectionString))
      _rtnValue.Add("BaseApp.Current.EventMan.DBVersion", BaseApp.Current(BaseApp.Current.ConnectionKey).Version)
      _rtnValue.Add("BaseApp.Current.EventMan.DBVersionRequired", BaseApp.Current(BaseApp.Current.ConnectionKey).VersionRequired)
      _rtnValue.Add("Environment.CommandLine", System.Environment.CommandLine)
      _rtnValue.Add("Environment.Is64BitProcess", System.Environment.Is64BitProcess)

      '2. Computer Data.
      _rtnValue.Add("My.Computer.Info.Name", My.Computer.Name)
      _rtnValue.Add("Environment.ProcessorCount", System.Environment.ProcessorCount)
      ' Only totals are stored here, while GetDump also shows the available amounts.
      _rtnValue.Add("My.Computer.Info.TotalPhysicalMemory", My.Computer.Info.TotalPhysicalMemory)
      _rtnValue.Add("My.Computer.Info.TotalVirtualMemory", My.Computer.Info.TotalVirtualMemory)
      ' The screen index is part of each key so that several screens do not repeat keys. For
      ' example, the second screen yields "Screen.AllScreens(1).DeviceName".
      For _intScr As Integer = 0 To System.Windows.Forms.Screen.AllScreens.Count - 1
        Dim _scr As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens(_intScr)

        _rtnValue.Add($"Screen.AllScreens({_intScr}).DeviceName", _scr.DeviceName)
        _rtnValue.Add($"Screen.AllScreens({_intScr}).Primary", _scr.Primary)
        _rtnValue.Add($"Screen.AllScreens({_intScr}).Bounds.Top", _scr.Bounds.Top)
        _rtnValue.Add($"Screen.AllScreens({_intScr}).Bounds.Left", _scr.Bounds.Left)
        _rtnValue.Add($"Screen.AllScreens({_intScr}).Bounds.Width", _scr.Bounds.Width)
        _rtnValue.Add($"Screen.AllScreens({_intScr}).Bounds.Height", _scr.Bounds.Height)
      Next
      _rtnValue.Add("BaseApp.DpiAwareness", BaseApp.DpiAwareness)

      '3. Operating System data.
      _rtnValue.Add("My.Computer.Info.OSFullName", My.Computer.Info.OSFullName)
      _rtnValue.Add("My.Computer.Info.OSPlatform", My.Computer.Info.OSPlatform)
      _rtnValue.Add("My.Computer.Info.OSVersion", My.Computer.Info.OSVersion)
      _rtnValue.Add("Environment.Is64BitOperatingSystem", System.Environment.Is64BitOperatingSystem)
      _rtnValue.Add("BaseApp.Current.EventMan.NETProductName", BaseApp.Current.EventMan.NETProductName)
      _rtnValue.Add("BaseApp.Current.EventMan.NETProductVersion", BaseApp.Current.EventMan.NETProductVersion)
      ' A missing version becomes String.Empty here, whereas GetDump prints NOTHING_VALUE.
      _rtnValue.Add("BaseApp.Current.EventMan.IEVersion.ToString", If(BaseApp.Current.EventMan.IEVersion Is Nothing, String.Empty, BaseApp.Current.EventMan.IEVersion.ToString))
      _rtnValue.Add("BaseApp.Current.EventMan.VCProductVersion", BaseApp.Current.EventMan.VCProductVersion)
      _rtnValue.Add("BaseApp.Current.EventMan.CRProductVersion", BaseApp.Current.EventMan.CRProductVersion)
      _rtnValue.Add("BaseApp.Current.EventMan.CRPrintJobLimit", BaseApp.Current.EventMan.CRPrintJobLimit)
      _rtnValue.Add("Environment.HasShutdownStarted", System.Environment.HasShutdownStarted)
      ' GetDump does not print these three Environment values.
      _rtnValue.Add("Environment.UserDomainName", System.Environment.UserDomainName)
      _rtnValue.Add("Environment.UserInteractive", System.Environment.UserInteractive)
      _rtnValue.Add("Environment.UserName", System.Environment.UserName)

      'Extensions.
      Try
        ' Extensions are selected and ordered as in GetDump, but each GetHandler receives the
        ' dictionary and may add entries. An exception from any handler stops the remaining
        ' handlers and is ignored, leaving the entries already added; a repeated key passed to Add
        ' is one example.
        If Me.ExtensionInstances IsNot Nothing AndAlso Me.ExtensionInstances.Count > 0 Then
          For Each _cExt As absEventDumperExtensionBase In Me.ExtensionInstances.Where(Function(cExt As absEventDumperExtensionBase)
                                                                                         Return cExt.Order > 0 AndAlso cExt.GetHandler IsNot Nothing
                                                                                       End Function).OrderBy(Function(cExt As absEventDumperExtensionBase)
                                                                                                               Return cExt.Order
                                                                                                             End Function)
            _cExt.GetHandler.Invoke(_rtnValue)
          Next
        End If
      Catch _ex As Exception
      End Try

    Catch _ex As Exception
      'Exception catched.
    End Try

    'Conclusion.
    Return _rtnValue
  End Function

  ''' <summary>
  ''' Appends a formated dump title string to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <param name="sTitle">The title to insert.</param>
  ''' <remarks></remarks>
  Public Overridable Sub AppendDumpTitle(ByRef sbTarget As StringBuilder, ByVal sTitle As String)
    ' An empty extension means no elapsed-time text appears on the title line.
    Me.AppendDumpTitle(sbTarget, sTitle, String.Empty)
  End Sub

  ''' <summary>
  ''' Appends a formated dump title string to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <param name="sTitle">The title to insert.</param>
  ''' <remarks></remarks>
  Public Overridable Sub AppendDumpTitle(ByRef sbTarget As StringBuilder, ByVal sTitle As String, sExtension As String)
    'We have a new title.
    Me.DataIndex = 0
    ' Every title starts with a blank line and resets DataIndex, so rows under it number from 001
    ' again. A non-empty title takes the next TitleIndex. An empty one takes no number and writes
    ' only its extension, if any, before the separator.
    sbTarget.AppendLine()
    Me.CurrentLine += 1

    If Not String.IsNullOrEmpty(sTitle) Then
      Me.TitleIndex += 1

      Dim _strTitle As String = String.Format("({0}) - {1}", Me.TitleIndex, sTitle)
      sbTarget.Append(_strTitle)

      If Not String.IsNullOrEmpty(sExtension) Then
        ' The extension is right-aligned to end at column 200, matching the 200-dash separator.
        ' For example, "(3) - Computer Data" is 19 characters, so the elapsed time is padded to
        ' 181. A title of 200 characters or more gets the extension appended unpadded.
        Dim _intLength As Integer = 200 - _strTitle.Length
        sbTarget.Append(If(_intLength > 0, sExtension.PadLeft(_intLength), sExtension.ToString))
      End If

      sbTarget.AppendLine()
      Me.CurrentLine += 1
    ElseIf Not String.IsNullOrEmpty(sExtension) Then
      Dim _intLength As Integer = 200
      sbTarget.AppendLine(If(_intLength > 0, sExtension.PadLeft(_intLength), sExtension.ToString))
      Me.CurrentLine += 1
    End If

    ' 200 dashes close every title block, with or without a title.
    sbTarget.Append("-"c, 200)
    sbTarget.AppendLine()
    Me.CurrentLine += 1
  End Sub

  ''' <summary>
  ''' Appends a formated dump data to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <remarks></remarks>
  Public Overridable Sub AppendDumpData(ByRef sbTarget As StringBuilder)
    ' Both parts are empty, so the blank-line branch runs.
    Me.AppendDumpData(sbTarget, String.Empty, String.Empty)
  End Sub

  ''' <summary>
  ''' Appends a formated dump row to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <param name="sField">The target field.</param>
  ''' <remarks></remarks>
  Public Overridable Sub AppendDumpData(ByRef sbTarget As StringBuilder, ByVal sField As String)
    ' An empty value sends sField down the raw multiline branch.
    Me.AppendDumpData(sbTarget, sField, String.Empty)
  End Sub

  ''' <summary>
  ''' Appends a formated dump row to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <param name="sField">The target field.</param>
  ''' <param name="sValue">The target value.</param>
  ''' <remarks>If sField is empty, the sValue parameter is used like a description. If sValue is an empty string the sField contains multiline raw data to add to dump</remarks>
  Public Overridable Sub AppendDumpData(ByRef sbTarget As StringBuilder, ByVal sField As String, ByVal sValue As String)
    'We have a new data to append.
    If Not String.IsNullOrEmpty(sValue) Then
      ' For example, TitleIndex 2, DataIndex 5 and field "Name" give "02.005 - Name" filled with
      ' dots to 50 characters, then ": " and the value, all after a tab. Longer fields are not
      ' cut, and larger indexes simply print more digits.
      Me.DataIndex += 1
      sField = String.Format("{0:00}.{1:000} - {2}", Me.TitleIndex, Me.DataIndex, sField).PadRight(50, "."c)

      sbTarget.Append(vbTab)
      sbTarget.Append(sField)
      sbTarget.Append(": ")
      sbTarget.AppendLine(sValue)
      Me.CurrentLine += 1

    ElseIf Not String.IsNullOrEmpty(sField) Then
      ' Without a value, sField is treated as raw text. Each line is tab-indented and counted, no
      ' row number is used and DataIndex is left unchanged. Empty lines inside the text come back
      ' from ReadLine as empty strings and are still written.
      Using _rdr As System.IO.StringReader = New System.IO.StringReader(sField)
        Dim _strLine As String = Nothing

        Do
          _strLine = _rdr.ReadLine

          If _strLine IsNot Nothing Then
            sbTarget.Append(vbTab)
            sbTarget.AppendLine(_strLine)
            Me.CurrentLine += 1
          End If
        Loop While _strLine IsNot Nothing

        _rdr.Close()
      End Using

    Else
      ' Both parts are empty, so a single blank line is written.
      sbTarget.AppendLine()
      Me.CurrentLine += 1

    End If
  End Sub

  ''' <summary>
  ''' Appends a formated dump row to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <param name="sField">The target field.</param>
  ''' <remarks>If sField is empty a newe line is inserted in StringBuilder.</remarks>
  Public Overridable Sub AppendDumpDataRightAlign(ByRef sbTarget As StringBuilder, ByVal sField As String)
    Me.AppendDumpDataRightAlign(sbTarget, sField, String.Empty)
  End Sub

  ''' <summary>
  ''' Appends a formated dump row (usually for numbers) to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <param name="sField">The target field.</param>
  ''' <param name="sValue">The target value.</param>
  ''' <remarks></remarks>
  Public Overridable Sub AppendDumpDataRightAlign(ByRef sbTarget As StringBuilder, ByVal sField As String, ByVal sValue As String)
    'We have a new data to append.
    If Not String.IsNullOrEmpty(sValue) Then
      ' The value is padded so the line ends at a fixed width. "00.000 - " is 9 characters, so a
      ' field under 100 characters gives 9 + field + 1 + (100 - field) = 110. For example, field
      ' "Total" with value "42" pads the value to 95 characters.
      Dim _intLength As Integer = 100 - sField.Length
      Me.DataIndex += 1

      Dim _strLine As String = String.Format("{0:00}.{1:000} - {2} {3}", Me.TitleIndex, Me.DataIndex, sField, If(_intLength > 0, sValue.PadLeft(_intLength), sValue.ToString))
      sbTarget.Append(vbTab)
      sbTarget.AppendLine(_strLine)
      Me.CurrentLine += 1
    ElseIf Not String.IsNullOrEmpty(sField) Then
      ' Each raw line is right-aligned to column 200. A line ending in "EOF" is left open, with no
      ' line break and no count, which is how GetDump ends its output.
      Using _rdr As System.IO.StringReader = New System.IO.StringReader(sField)
        Dim _strLine As String = Nothing

        Do
          _strLine = _rdr.ReadLine

          If _strLine IsNot Nothing Then
            Dim _intLength As Integer = 200

            sbTarget.Append(If(_intLength > 0, _strLine.PadLeft(_intLength), _strLine.ToString))
            If Not _strLine.EndsWith("EOF") Then
              sbTarget.AppendLine()
              Me.CurrentLine += 1
            End If
          End If
        Loop While _strLine IsNot Nothing

        _rdr.Close()
      End Using
    Else
      ' Both parts are empty, so this delegates to the blank-line row.
      Me.AppendDumpData(sbTarget)
    End If
  End Sub

  ''' <summary>
  ''' Appends a formated dump exception to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <param name="exTarget">The target Exception object.</param>
  ''' <remarks></remarks>
  Public Overridable Sub AppendDumpException(ByRef sbTarget As StringBuilder, ByVal exTarget As Exception)
    ' The empty title is replaced by "Exception" in the overload below.
    Me.AppendDumpException(sbTarget, exTarget, String.Empty)
  End Sub

  ''' <summary>
  ''' Appends a formated dump exception to the current string builder.
  ''' </summary>
  ''' <param name="sbTarget">The target StringBuilder object.</param>
  ''' <param name="exTarget">The target Exception object.</param>
  ''' <param name="sTitle">The target Exception title.</param>
  ''' <remarks></remarks>
  Public Overridable Sub AppendDumpException(ByRef sbTarget As StringBuilder, ByVal exTarget As Exception, ByVal sTitle As String)
    'Dump exception.
    Try
      'Custom title.
      If String.IsNullOrEmpty(sTitle) Then sTitle = "Exception"
      'Resets inners count.
      Dim _intInnerCount As Integer = 0

      ' One section is written per exception in the InnerException chain, each under its own
      ' numbered title. The title grows by "'s Inner Exception" per level, for example "Last Error
      ' Exception's Inner Exception" for the first inner one.
      While exTarget IsNot Nothing
        ' The event manager's extra detail text is fetched before the title. An empty result is
        ' replaced by a placeholder line.
        Dim _strDetail As String = BaseApp.Current.EventMan.OnExceptionAppendDetail(exTarget, Nothing)
        'Actual exception.
        Me.AppendDumpTitle(sbTarget, sTitle)
        Me.AppendDumpData(sbTarget, "Type", exTarget.GetType.ToString)
        Me.AppendDumpData(sbTarget, "Message", exTarget.Message)
        If exTarget.TargetSite IsNot Nothing Then
          Me.AppendDumpData(sbTarget, "TargetSite", exTarget.TargetSite.ToString)
        End If
        ' A Source of Nothing falls into the raw-text branch and prints the label alone.
        Me.AppendDumpData(sbTarget, "Source", exTarget.Source)
        Me.AppendDumpData(sbTarget, If(String.IsNullOrEmpty(_strDetail), "OnExceptionAppendDetail returned String.Empty", _strDetail))
        Me.AppendDumpData(sbTarget, "Stack Trace", " ")
        ' StackTrace is written as raw lines. If it is Nothing, both arguments are empty and a
        ' blank line results.
        Me.AppendDumpData(sbTarget, exTarget.StackTrace)

        'Availavble inner?
        exTarget = exTarget.InnerException
        If exTarget IsNot Nothing Then
          'Next inner.
          sTitle = sTitle & "'s Inner Exception"
          _intInnerCount += 1
        End If

        ' The counter rises only when another inner exception exists, so the limit is crossed
        ' right after the 101st section, which is the outer exception plus 100 inners. At that
        ' point a row with value 101 is added to that section and the walk stops. Any exception
        ' while dumping ends the method quietly, keeping what was written.
        If _intInnerCount > MAX_INNERS Then
          'Too many inners.
          Me.AppendDumpData(sbTarget, "Too Many Exceptions!!", _intInnerCount.ToString)
          exTarget = Nothing
        End If
      End While
    Catch _ex As Exception
      'Nothing to do.
    End Try
  End Sub


  ''' <summary>
  ''' Returns the connection string without its password entries.
  ''' </summary>
  Private Shared Function MaskConnectionString(ByVal sConnection As String) As String
    ' Null or empty input is returned unchanged.
    If String.IsNullOrEmpty(sConnection) Then Return sConnection
    Try
      ' DbConnectionStringBuilder parses the string into keyword/value pairs with case-insensitive
      ' keywords, so "password" or "PWD" are removed too. Remove does nothing when a keyword is
      ' absent, and the string is rebuilt from the remaining pairs.
      Dim _csb As New System.Data.Common.DbConnectionStringBuilder()
      _csb.ConnectionString = sConnection
      _csb.Remove("Password")
      _csb.Remove("Pwd")
      Return _csb.ConnectionString
    Catch _ex As ArgumentException
      ' A string that cannot be parsed is replaced entirely by NOTHING_VALUE rather than printed
      ' raw.
      Return NOTHING_VALUE
    End Try
  End Function

#Region "Extension Management"

  ''' <summary>
  ''' Gets the list of debugger extensions implementing IEventDumperExtension.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Overridable ReadOnly Property ExtensionInstances() As List(Of absEventDumperExtensionBase)
    Get
      'Loading instances.
      If lisExtensionInstances Is Nothing AndAlso BaseApp.Current.EventMan.EventDumperExtensionsTypes IsNot Nothing Then
        ' Instances are built on first access, one from each listed type assignable to
        ' absEventDumperExtensionBase, with this dumper passed as the constructor argument. Other
        ' types are skipped. If no type qualifies, the field stays Nothing and the list is scanned
        ' again on the next access. Once the list is built, later changes to the type list are not
        ' seen.
        For Each _typ As Type In BaseApp.Current.EventMan.EventDumperExtensionsTypes
          If GetType(absEventDumperExtensionBase).IsAssignableFrom(_typ) Then
            Dim _iedExml As absEventDumperExtensionBase = CType(Activator.CreateInstance(_typ, Me), absEventDumperExtensionBase)
            'Insert into list.
            If lisExtensionInstances Is Nothing Then
              lisExtensionInstances = New List(Of absEventDumperExtensionBase) From {
                _iedExml
              }
            Else
              lisExtensionInstances.Add(_iedExml)
            End If
          End If
        Next
      End If

      'Conclusion.
      Return lisExtensionInstances
    End Get
  End Property
  ''' <summary>
  ''' Cache for ExtensionInstances, which Dispose empties and sets to Nothing.
  ''' </summary>
  Private lisExtensionInstances As List(Of absEventDumperExtensionBase) = Nothing

#End Region

#Region "IDisposable Support"

  Private disposedValue As Boolean ' Per rilevare chiamate ridondanti

  ' IDisposable
  Protected Overridable Sub Dispose(disposing As Boolean)
    If Not Me.disposedValue Then
      If disposing Then
        If Me.lisExtensionInstances IsNot Nothing Then
          'Svuotiamo la lista.
          Me.lisExtensionInstances.Clear()
          ' With the field set to Nothing, a later access to ExtensionInstances would build fresh
          ' instances, because the getter does not consult disposedValue.
          Me.lisExtensionInstances = Nothing
        End If
      End If
    End If
    ' The flag is set even when disposing is False, so any later call skips the cleanup.
    Me.disposedValue = True
  End Sub

  ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
  Public Sub Dispose() Implements IDisposable.Dispose
    ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(disposing As Boolean).
    Me.Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region


End Class
End Namespace
