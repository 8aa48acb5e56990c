' Runs the application's startup, main window loop and shutdown on top of BaseApp, and also serves
' as a console entry point. Start reads the logging switches from the command line. The Windows
' Forms path then calls proInit, proConnect, RunUpdates, proActivation and Login in that order,
' and any failed step ends startup with its own exit code. proConnect connects the data database
' first. It then connects the main database, sets ConnectionKey to it and reads the caption and
' internal code that proActivation passes to the licensing GUI. A demo key kept in one fixed
' fraBLOB row is read, re-encoded and reset by three methods that must share the same GUID.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Security
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Nduja.Alfred
Imports Jallavik.Framework.UI.SplashScreen

Namespace App
Partial Public Class ADRApp
        Inherits BaseApp

#Region " Constants "

        ''' <summary>
        ''' Keys passed to ConnectionMan. MAIN_DB_KEY becomes ConnectionKey once the data database
        ''' is connected, so later calls through ConnectionKey reach the main database.
        ''' </summary>
        Public Const MAIN_DB_KEY As String = "adrman"
        ''' <summary>
        ''' Also used as the SQLite database file name and as the logger area for the data
        ''' connection messages.
        ''' </summary>
        Public Const DATA_DB_KEY As String = "adrdata"

#End Region

#Region " Members "

        ''' <summary>
        ''' proInit shows the splash screen only while this is True, and the startup steps check it
        ''' before they set the status text.
        ''' </summary>
        Private boShowSplashScreen As Boolean = True
        ''' <summary>
        ''' Stays Nothing unless a LOGTO switch names a FILE or DB destination. At shutdown it is
        ''' saved and then disposed.
        ''' </summary>
        Private cGlobalLoggerSaver As clGlobalLoggerSaver = Nothing
        ''' <summary>
        ''' Created on first use of Scheduler. Shutdown disposes it only if it was created.
        ''' </summary>
        Private cScheduler As Framework.Core.Time.Scheduler.clTaskScheduler = Nothing
        Private dsLocalReportDataSource As DataSet = Nothing
        ''' <summary>
        ''' Starts with these three flags set. proActivation can clear single flags through
        ''' command-line arguments, and HasFeature checks against the result.
        ''' </summary>
        Private iEnabledFeatures As enAppAvailableFeatures = enAppAvailableFeatures.AdrDataFull Or enAppAvailableFeatures.AdrDataFullUpdates Or enAppAvailableFeatures.Manager
        Private sADRCaption As String = "ADR 2027"
        Private sADRInternal As String = "001CC"
        Private cThemeMan As Framework.UI.EasyRender.ThemeManager = Nothing

#End Region

#Region " Properties "

        ''' <summary>
        ''' Checked by proInit before it shows the splash screen and by the other startup steps
        ''' before they write status text. Set it before StartWindowsFormApplication for it to take
        ''' effect.
        ''' </summary>
        Public Property ShowSplashScreen As Boolean
            Get
                Return Me.boShowSplashScreen
            End Get
            Set(value As Boolean)
                Me.boShowSplashScreen = value
            End Set
        End Property

        Public ReadOnly Property GlobalLoggerSaver As clGlobalLoggerSaver
            Get
                Return Me.cGlobalLoggerSaver
            End Get
        End Property

        Public ReadOnly Property Scheduler As Framework.Core.Time.Scheduler.clTaskScheduler
            Get
                If (Me.cScheduler Is Nothing) Then
                    ' Created lazily, so the first caller (Login, in the normal startup order)
                    ' gets the shared instance. The field lets shutdown tell whether one was ever
                    ' made.
                    Me.cScheduler = Framework.Core.Time.Scheduler.clTaskScheduler.Current(GetType(Framework.Core.Time.Scheduler.clTaskScheduler))
                End If
                Return Me.cScheduler
            End Get
        End Property


        Public ReadOnly Property LocalReportDataSource As DataSet
            Get
                ' The field is assigned before ReadXml runs. If the file is missing or broken, the
                ' error is logged and the DataSet, empty or partly filled, is kept, and later
                ' calls do not try the read again.
                If (Me.dsLocalReportDataSource Is Nothing) Then
                    Try
                        Me.dsLocalReportDataSource = New DataSet("LocalReport")
                        ' Reads Resources\XML\LocalReport.xml from the application directory, so
                        ' it does not depend on the current working directory.
                        Me.dsLocalReportDataSource.ReadXml(My.Application.Info.DirectoryPath & "\Resources\XML\LocalReport.xml")
                    Catch ex As Exception
                        Me.GlobalLogger.Append(ex)
                    End Try
                End If
                Return Me.dsLocalReportDataSource
            End Get
        End Property

        Public Property EnabledFeatures As enAppAvailableFeatures
            Get
                Return Me.iEnabledFeatures
            End Get
            Set(value As enAppAvailableFeatures)
                Me.iEnabledFeatures = value
            End Set
        End Property

        ''' <summary>
        ''' Contains the displayed version of ADR
        ''' </summary>
        ''' <value>A string containing the displayed version of ADR</value>
        ''' <remarks>
        ''' <para>This string will be showed at the bottom of the main form near the application version</para>
        ''' <note>
        ''' The text value managed by this property <b>MUST be</b> valorized with the correct ADR version of the 
        ''' software
        ''' </note>
        ''' </remarks>
        Public Property ADRCaption As String
            Get

#If Debug Then
                ' In Debug builds the machine name is put in front, for example "PC01.<caption>".
                ' The Return that follows is then never reached.
                Return My.Computer.Name & "." & Me.sADRCaption
#End If
                Return Me.sADRCaption
            End Get
            Protected Set(value As String)
                ' Set from the adrVersione table in proConnectGetADRDetails. Before that it holds
                ' the field's built-in value.
                Me.sADRCaption = value
            End Set
        End Property


        ''' <summary>
        ''' Contains internal ADR identifier
        ''' </summary>
        ''' <value>A string containing the internal number of the current ADR version of the software</value>
        ''' <remarks>
        ''' <para>The internal version used in the code is specific for each version of the software
        ''' </para>
        ''' <para>It's usually printed near the ADRCaption in reports and in manager and visit forms.
        ''' </para>
        ''' <para>
        ''' It is very useful to trace the version of the software in automated procedures like settings updates and preset
        ''' inserts
        ''' </para>
        ''' </remarks>
        Public Property ADRInternal As String
            Get
                Return Me.sADRInternal
            End Get
            Protected Set(value As String)
                ' Overwritten by the CI column in proConnectGetADRDetails, which runs before
                ' proActivation hands this value to clNdujaGUI.
                Me.sADRInternal = value
            End Set
        End Property

        ''' <summary>
        ''' Persists across runs in the user settings. It is separate from ADRInternal, so callers
        ''' can compare the stored code with the running one.
        ''' </summary>
        Public Property ADRInternalSaved As String
            Get
                Return My.Settings.ADRInternal
            End Get
            Set(value As String)
                My.Settings.ADRInternal = value
                ' Saving on each assignment writes the value to disk at once instead of waiting
                ' for the shutdown save.
                My.Settings.Save()
            End Set
        End Property

        Public Overrides ReadOnly Property WindowsTitle As String
            Get

                Dim sWindowsTitle As String = String.Empty
                Dim iShowMinor As Integer = 0

                With My.Application.Info
                    If (iShowMinor <> 0) Then
                        sWindowsTitle = Me.PublicName & " " & .Version.Major
                    Else
                        sWindowsTitle = Me.PublicName & " " & .Version.Major & "." & .Version.Minor & " Update"
                        If (.Version.Build <> 0) Then
                            sWindowsTitle &= " " & .Version.Build
                        End If
                        If (.Version.Revision <> 0) Then
                            sWindowsTitle &= " (Patch " & .Version.Revision & ")"
                        End If
                    End If
                    ' The BETA suffix is added on every branch, after the version text.
                    If Me.PublicBeta Then sWindowsTitle &= " BETA"
                End With
                Return sWindowsTitle

            End Get
        End Property

        Public Overrides ReadOnly Property ProductInternalCode As String
            Get
                Return "MANFUL"
            End Get
        End Property

        Public Overrides ReadOnly Property DatabaseInternalCode(ByVal iDatabaseVersion As Integer) As String
            Get
                Return "ADRMAN193"
            End Get
        End Property

        Public Overrides ReadOnly Property ThemeMan As Framework.UI.EasyRender.ThemeManager
            Get
                If (Me.cThemeMan Is Nothing) Then
                    ' Created lazily. proInit reads ThemeMan.Enabled and loads the theme through
                    ' it.
                    Me.cThemeMan = New ADRThemeManager()
                End If
                Return Me.cThemeMan
            End Get
        End Property

#End Region

#Region " Methods "

        Public Overrides Function Start(ByVal args As String()) As Boolean

            ' The command-line parsing below runs only when the base start succeeds. Any exception
            ' in it is logged and does not change the result.
            Dim boRes As Boolean = MyBase.Start(args)

            If (boRes) Then
                Try
                    If (Not args Is Nothing AndAlso args.Length > 0) Then
                        Const LOGTO As String = "LOGTO"

                        Dim iLast As Integer = args.Length - 1
                        Dim boLogToFound As Boolean = False
                        Dim boDestinationFound As Boolean = False
                        Dim s As String

                        ' Scans for an argument that ends in LOGTO (any case, so "/logto" and
                        ' "-LogTo" both match). The arguments after it set logging. For example,
                        ' "/logto 5 db" sets severity 5 and then DB mode. "/logto Logs\run.txt"
                        ' sets file mode with that file name.
                        For i As Integer = 0 To iLast
                            s = args(i).ToUpperInvariant
                            If (Not boLogToFound AndAlso s.EndsWith(LOGTO)) Then
                                boLogToFound = True
                            ElseIf (boLogToFound AndAlso Not boDestinationFound) Then
                                ' A number in the range 0 to 10 sets only the minimal severity. It
                                ' does not end the scan, so a destination can still follow.
                                ' Numbers outside that range are ignored.
                                If (IsNumeric(s)) Then
                                    Dim iVal As Integer = CInt(s)
                                    If (iVal >= 0 And iVal <= 10) Then Me.GlobalLogger.Settings.Field("SaverMinimalSeverity") = CByte(iVal)
                                ElseIf (s = "FILE") Then
                                    Me.GlobalLogger.Settings.Field("SaverDestination") = s
                                    Me.GlobalLogger.Settings.Field("SaverMode") = clGlobalLoggerSaver.enMode.File
                                ElseIf (s = "DB") Then
                                    Me.GlobalLogger.Settings.Field("SaverDestination") = s
                                    Me.GlobalLogger.Settings.Field("SaverMode") = clGlobalLoggerSaver.enMode.Database
                                    ' DB and a file name both end the scan, so any arguments after
                                    ' them are not read as logging options.
                                    boDestinationFound = True
                                Else
                                    Me.GlobalLogger.Settings.Field("SaverDestination") = "FILE"
                                    Me.GlobalLogger.Settings.Field("SaverMode") = clGlobalLoggerSaver.enMode.File
                                    ' The file name keeps the case it was given in (s is upper-cased,
                                    ' and a file system that tells case apart would name another
                                    ' folder), and double quotes are removed.
                                    Me.GlobalLogger.Settings.Field("SaverFileName") = If(args(i).Contains(Chr(34)), args(i).Replace(Chr(34), String.Empty), args(i))
                                    boDestinationFound = True
                                End If
                            End If
                        Next

                        ' Passing False builds a DB saver without a connection manager.
                        If (boLogToFound) Then Me.priInitGlobalLoggerSaver(Me.GlobalLogger, False)

                    End If
                Catch ex As Exception
                    Me.GlobalLogger.Append(ex)
                End Try

            End If

            Return boRes
        End Function

        Public Overrides Function StartWindowsFormApplication(ByVal args As String()) As Integer
            Dim iExitCode As Integer = 0

            ' Force the Base HTML Rendering Helper to be ADRHTML renderer
            Me.EventMan.UseFrameworkUsers = False 'False = Does not use Framework.User for event logging; use UI.ADRUser instead 

            ' This must be done before the steps below, which may render HTML (splash, activation
            ' pages).
            Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(ADR.Core.UI.HtmlRenderer.ADRHtmlRenderingHelper))

            ' Each stage runs only if the one before it succeeded. The exit code names the first
            ' stage that failed: 2 for init, 3 for connect, 5 for updates (release builds only), 6
            ' for activation and 7 for login. The code stays 0 once the main loop has run.
            If (Me.proInit()) Then

                If (Me.proConnect()) Then

#If Not Debug Then
                    ' Debug builds skip the database updates, so the lines inside this block then
                    ' run straight after a successful proConnect.
                    If (Me.RunUpdates()) Then
#End If

                            If (Me.proActivation(args)) Then
                                If (Me.Login()) Then
                                    Me.WindowsFormApplicationLoop()
                                Else
                                    iExitCode = 7
                                End If
                            Else
                                iExitCode = 6
                            End If

#If Not Debug Then
                    Else
                        iExitCode = 5
                    End If
#End If

                Else
                    iExitCode = 3
                End If

            Else
                iExitCode = 2
            End If

            Return iExitCode
        End Function

        Public Overrides Function StartConsoleApplication(args() As String) As Integer

            Dim iExitCode As Integer = 0

            Try
                ' A failed Init and any exception both give exit code 2. Otherwise the code comes
                ' from ExecuteCommands.
                Dim c As ADRConsole = New ADRConsole(args)

                If (c.Init()) Then
                    iExitCode = c.ExecuteCommands()
                Else
                    iExitCode = 2
                End If

            Catch ex As Exception
                iExitCode = 2
            End Try

            Return iExitCode
        End Function

        Public Overrides Function WindowsFormApplicationLoop() As Boolean
            Dim boRes As Boolean = True
            Dim cMainForm As mdiMain
            SplashScreen.SetStatus(GetString("Caricamento della finestra principale..."))

            ' The form is registered for thread-safe calls and as the owner of event dialogs
            ' before anything can show a message.
            cMainForm = New mdiMain
            Framework.UI.clThreadSafeCalls.MainForm = cMainForm
            Me.EventMan.OwnerForm = cMainForm
            ' When TasteSpicy is a message filter, it is added to the message loop. Otherwise
            ' update checking is started directly against the main form.
            If (Not Me.TasteSpicy Is Nothing) Then
                If (TypeOf (Me.TasteSpicy) Is IMessageFilter) Then
                    Application.AddMessageFilter(Me.TasteSpicy)
                Else
                    Me.TasteSpicy.CheckUpdates(cMainForm)
                End If
            End If

            Do

#Region " Language update "

                ' RunAgain is set while the form runs, by a language change. The form is rebuilt
                ' under the new UI culture, and the locale data set is reloaded so its resources
                ' match.
                If (Me.RunAgain) Then
                    My.Application.ChangeUICulture(Me.Localisation)
                    Me.LocaleDataSet = Me.GetResource(Of DataSet)("LocalDataSet")
                    If (cMainForm IsNot Nothing) Then
                        cMainForm.Close()
                        cMainForm = Nothing
                    End If
                    ' Resetting the flag before Application.Run means one language change gives
                    ' exactly one more pass of the loop, unless it is set again.
                    Me.RunAgain = False 'impedisce al programma di eseguire il run del main form nuovamente
                    cMainForm = New mdiMain
                    cMainForm.WindowState = FormWindowState.Maximized
                    Framework.UI.clThreadSafeCalls.MainForm = cMainForm
                    Me.EventMan.OwnerForm = cMainForm
                End If

#End Region

                ' Blocks until the main form closes. Temp files are then cleaned and settings
                ' saved after each pass, and failures there are only logged so the loop still
                ' decides whether to run again.
                Application.Run(cMainForm)

                Try
                    TempFiles.Clean()

                    My.Settings.Save()
                Catch ex As Exception
                    Me.GlobalLogger.Append(ex)
                End Try

            Loop While Me.RunAgain 'Il programma gestisce il cambio lingua in esecuzione cambiando lingua e lanciando
            'nuovamente il processo

            Try
                ' The auto-updater launcher is killed only when it reports that it needs closing.
                ' The scheduler field is checked instead of the property so that shutdown does not
                ' create a scheduler just to dispose it.
                If (Not Me.TasteSpicy Is Nothing AndAlso Not Me.TasteSpicy.AutoUpdater Is Nothing AndAlso Me.TasteSpicy.AutoUpdater.Launcher.NeedClose) Then
                    Me.TasteSpicy.AutoUpdater.Launcher.LauncherKill()
                End If

                If (Me.cScheduler IsNot Nothing) Then cScheduler.Dispose()
            Catch ex As Exception
                Me.GlobalLogger.Append(ex)

            Finally

                ' The exit message is generated before the log saver's final Save, so that message
                ' can reach the saved log. The saver is disposed right after and must not be used
                ' again.
                Me.EventMan.GenerateExitMessage()
                If (Not Me.GlobalLoggerSaver Is Nothing) Then
                    Me.GlobalLoggerSaver.Save()
                    Me.GlobalLoggerSaver.Dispose()
                End If

            End Try

            ' The application object is disposed here. The method still returns True.
            Me.Dispose()

            Return boRes

        End Function

        Public Overrides Function RunUpdates() As Boolean
            Dim boRes As Boolean = True
            If (ShowSplashScreen) Then
                SplashScreen.SetStatus(GetString("Aggiornamento del database..."))
            End If
            Try
                ' Runs the updates on the main database only. Any exception, or a False result,
                ' shows the collected events before returning False.
                boRes = Me.RunUpdates(Me.ConnectionMan(MAIN_DB_KEY))

            Catch ex As Exception
                boRes = False
                Dim ef = ex
                Me.EventMan.Generate(GetString("Errore fatale in fase di caricamento del programma"), ef)
            Finally
                If (Not boRes) Then Me.EventMan.Display()
            End Try

            Return boRes
        End Function

        Public Overrides Function RunUpdates(ByRef cConnectionMan As Jallavik.Framework.Data.Sql.clConnectionManager) As Boolean
            Dim boRes As Boolean = True

            ' When the context factory of the connection does not implement the updates interface,
            ' nothing runs and the result stays True.
            If (GetType(Jallavik.Framework.Data.Entities.Interfaces.IDbContextFactoryUpdates).IsAssignableFrom(cConnectionMan.DbContextFactory.GetType)) Then
                Dim cFactory As Jallavik.Framework.Data.Entities.Interfaces.IDbContextFactoryUpdates = cConnectionMan.DbContextFactory
                Dim frm As frmFixProgress = New frmFixProgress
                ' The required version is set by database type before the legacy step runs.
                If (cConnectionMan.DatabaseType = Framework.Data.enDBMSTypes.SQLite) Then
                    cConnectionMan.VersionRequired = 5
                Else
                    cConnectionMan.VersionRequired = 1
                End If
                ' The legacy migration step runs first with a progress form. The second update
                ' pass runs only if it succeeded, under a wait cursor.
                boRes = cFactory.RunUpdatesLegacy("Jallavik.ADR.Entities.Migrations.Configuration", frm)
                If (boRes) Then
                    Using New Framework.UI.clWaitCursor()
                        boRes = cFactory.RunUpdates()
                    End Using
                End If
            End If

            Return boRes
        End Function

        Public Overridable Function Login() As Boolean
            Dim boRes As Boolean = True
            Try
                If (ShowSplashScreen) Then
                    SplashScreen.SetStatus(GetString("Login dell'utente in corso..."))
                End If
                ' Reading Scheduler here creates the scheduler, which is then set not to use the
                ' database. A failure shows a fatal-error event and makes the login fail, which
                ' gives exit code 7.
                Me.Scheduler.UseDatabase = False
            Catch ex As Exception
                boRes = False
                Dim ef = ex
                Me.EventMan.Generate(GetString("Errore fatale in fase di caricamento del programma"), ef)
                Me.EventMan.Display()
            End Try

            Return boRes
        End Function

        Public Overrides Function HasFeature(iFeatureCode As Integer) As Boolean
            ' When the base check accepts the code, the code must also be one of the flags in
            ' EnabledFeatures. When the base check refuses it, True is returned.
            Dim boRes As Boolean = MyBase.HasFeature(iFeatureCode)
            If (boRes) Then
                boRes = Me.EnabledFeatures.HasFlag(CType(iFeatureCode, enAppAvailableFeatures))
            Else
                boRes = True
            End If
            Return boRes
        End Function

        Public Sub Indicate(sKey As String)
            Me.Indicate(sKey, enGlobalLoggerSeverity.Info)
        End Sub

        Public Sub Indicate(sKey As String, bySeverity As enGlobalLoggerSeverity)
            Dim s As String = sKey
            Dim sArea As String = "Indicate"
            ' Keys starting with RTF_ or HTML_ are looked up as resources. If the lookup gives
            ' back the key itself, no resource exists and nothing is logged. For example,
            ' "RTF_Help" with a resource is logged under area "Indicate.RTF". Other keys are
            ' logged as given, under "Indicate".
            If (sKey.StartsWith("RTF_")) Then
                s = Jallavik.Framework.App.BaseApp.GetString(sKey)
                If (s = sKey) Then
                    s = String.Empty
                Else
                    sArea = "Indicate.RTF"
                End If
            ElseIf (sKey.StartsWith("HTML_")) Then
                s = Jallavik.Framework.App.BaseApp.GetString(sKey)
                If (s = sKey) Then
                    s = String.Empty
                Else
                    sArea = "Indicate.HTML"
                End If
            End If
            ' An empty key also ends up empty here, so no line is logged for it.
            If (Not String.IsNullOrEmpty(s)) Then Me.Indicate(s, sArea, bySeverity)
        End Sub

        Public Sub Indicate(sKey As String, sArea As String, bySeverity As enGlobalLoggerSeverity)
            Me.GlobalLogger.AppendLine(sArea, bySeverity, sKey)
        End Sub

        Public Function GetLabel(sKey As String) As Image
            Return Me.GetLabel(sKey, enLabelSize.Normal)
        End Function

        Public Function GetLabel(sKey As String, iSize As enLabelSize) As Image
            ' The size picks the resource name pattern. For key "save": Normal gives "save",
            ' NormalRetina "save@2x", Row "saverow" and RowRetina "saverow@2x". Any other size
            ' value falls back to Normal.
            Dim sFormat As String = "{0}"

            Select Case iSize

                Case enLabelSize.NormalRetina
                    sFormat = "{0}@2x"
                Case enLabelSize.Row
                    sFormat = "{0}row"
                Case enLabelSize.RowRetina
                    sFormat = "{0}row@2x"
            End Select

            ' Looked up in this class's own assembly, not in the framework assembly.
            Return Me.GetResource(Of Image)(GetType(ADRApp).Assembly, String.Format(sFormat, sKey))

        End Function

        Friend Function ResetDemoKey() As Boolean
            ' Only a clNdujaGUI exposes the Nduja object that is needed to encode a key. With any
            ' other TasteSpicy, or none, the result is False.
            If (Me.TasteSpicy IsNot Nothing AndAlso TypeOf (Me.TasteSpicy) Is clNdujaGUI) Then
                Return Me.ResetDemoKey(DirectCast(Me.TasteSpicy, clNdujaGUI).Nduja)
            Else
                Return False
            End If
        End Function

        Friend Function ResetDemoKey(cNduja As absNduja) As Boolean
            Dim boRes As Boolean = False
            Try
                Dim cnn As clConnectionManager = Me.ConnectionMan(Me.ConnectionKey)
                If (cnn IsNot Nothing) Then
                    ' The new value is encoded first. It is then written to the same fraBLOB row
                    ' that priGetDemoKey reads: an existing row is updated, and a missing row is
                    ' added.
                    Dim sNewDS As String = cNduja.EncodeDemoDefaultKey(30)
                    Using adr As Entities.Main.adrman = cnn.DbContextFactory.Create()
                        ' This GUID must stay identical in priGetDemoKey and priSetDemoKey, or
                        ' they would read and write different rows.
                        Dim g As Guid = New Guid("8b4a200b-1104-4079-b0df-36bea8311872")
                        Dim fra As Entities.Main.fraBLOB = adr.fraBLOB.Find(g)
                        If (fra Is Nothing) Then
                            fra = New Entities.Main.fraBLOB() With {
                                .GUID = g,
                                .DS = sNewDS
                            }

                            adr.fraBLOB.Add(fra)
                        Else
                            fra.DS = sNewDS
                        End If

                        adr.SaveChanges()
                        boRes = True
                    End Using

                End If

            Catch ex As Exception
                ' A missing connection manager or any database failure gives False. No error is
                ' logged.
                boRes = False
            End Try
            Return boRes
        End Function

        Protected Overrides Sub proExceptionAppendDetail(sender As Object, e As Jallavik.Framework.Core.Log.ExceptionAppendDetailsEventArgs)
            ' Call the base procedure
            MyBase.proExceptionAppendDetail(sender, e)

            ' For validation failures, the message of each error in each invalid entity is
            ' appended. When the details are not verbose, only the first invalid entity's errors
            ' are appended.
            If (TypeOf e.CurrentException Is System.Data.Entity.Validation.DbEntityValidationException) Then
                Dim ex As System.Data.Entity.Validation.DbEntityValidationException = e.CurrentException
                If (ex.EntityValidationErrors IsNot Nothing AndAlso ex.EntityValidationErrors.Count > 0) Then
                    For Each dbEmv As System.Data.Entity.Validation.DbEntityValidationResult In ex.EntityValidationErrors
                        ' Here we already know an exception occurred because a result with errors is present
                        If (Not dbEmv.IsValid) Then
                            ' This single result could potentially contain multiple errors
                            For Each dbMember As System.Data.Entity.Validation.DbValidationError In dbEmv.ValidationErrors
                                e.Details.AppendLine(dbMember.ErrorMessage)
                            Next
                            ' Do we need details to be appended ?
                            If (Not e.Verbose) Then
                                Exit For
                            End If
                        End If
                    Next
                    e.Details.AppendLine()
                End If
            ElseIf (TypeOf e.CurrentException Is System.Data.Entity.Core.EntityCommandExecutionException) Then
                ' For command execution failures, the inner exception's message is appended, since
                ' it carries the provider error. Without an inner exception nothing extra is
                ' added.
                If (e.CurrentException.InnerException IsNot Nothing) Then
                    e.Details.AppendLine(e.CurrentException.InnerException.Message)
                    e.Details.AppendLine()
                End If
            End If

        End Sub


        Protected Overridable Function proInit() As Boolean
            Dim boRes As Boolean = False

            ' The icon manager becomes current before the Try, because the splash image below is
            ' taken from it.
            Dim cMan As New Icons.clIconManager
            Framework.UI.Icons.absIconManager.Current = cMan

            Try
                Application.DoEvents()
                Me.GlobalLogger.WatchStart(ProductInternalCode, "Procedure proInit started.")
                ' Localisation defaults to "it", so the following check always passes on this
                ' path. If changing the culture throws, Localisation is cleared and the error is
                ' logged, but startup goes on.
                If (String.IsNullOrEmpty(Me.Localisation)) Then Me.Localisation = "it"

                If (Not String.IsNullOrEmpty(Me.Localisation)) Then
                    Try
                        My.Application.ChangeUICulture(Me.Localisation)
                    Catch ex As Exception
                        Me.Localisation = String.Empty
                        Me.GlobalLogger.Append(ex)
                    End Try
                End If
                Me.GlobalLogger.AppendFormatLine(ProductInternalCode, enGlobalLoggerSeverity.Info, "Current localisation set to: '{0}'", Me.Localisation)
                ' Loaded after the culture change, so the data set matches the active UI culture.
                Me.LocaleDataSet = Me.GetResource(Of DataSet)("LocalDataSet")

                If (ShowSplashScreen) Then
                    Dim sImg As Image = cMan.GetSingleSplashScreen("© Jallavik 2000/" & Now.Year)
                    SplashScreen.ShowSplashScreen(sImg)
                    Application.DoEvents()
                    SplashScreen.SetStatus(GetString("Inizializzazione dell'applicazione..."))
                End If

                ' Maps form names to help page files. The keys are looked up by those forms, so
                ' renaming a form means changing its key here.
                Me.GlobalObject("HelpPage.frmConnect") = "adr6_Installazione_Collegamento.htm"
                Me.GlobalObject("HelpPage.frmConnectAva") = "adr6_Installazione_Collegamento.htm"
                Me.GlobalObject("HelpPage.frmRegistra") = "adr6_Installazione_Attiva.htm"
                Me.GlobalObject("HelpPage.frmRevocaLicenza") = "adr6_Installazione_Attiva.htm"
                Me.GlobalObject("HelpPage.frmScegliLicenza") = "adr6_Installazione_Attiva.htm"
                Me.GlobalObject("HelpPage.frmTipoReport") = "adr6_Admin_Report.htm"
                Me.GlobalObject("HelpPage.frmProxySettings") = "adr6_Admin_Proxy.htm"
                Me.GlobalObject("HelpPage.frmUpdateProgress") = "adr6_Installazione_Autoupdate.htm"

                ' A new GUID is made on each start, so the value differs between runs.
                Me.GlobalGUID("DocManager") = Guid.NewGuid

                ' The theme stored in the settings is used when present. Otherwise a fixed default
                ' theme name is loaded.
                If (Me.ThemeMan.Enabled) Then
                    Dim sThemeName As String = Me.ThemeMan.ThemeInSettings
                    If (String.IsNullOrEmpty(sThemeName)) Then
                        sThemeName = "Jallavik Windows 8 Metro Explorer"
                    End If
                    Me.ThemeMan.LoadTheme(sThemeName)
                End If

                boRes = True

            Catch ex As Exception
                boRes = False

                Dim ef = ex

                Me.EventMan.Generate(GetString("Errore fatale in fase di caricamento del programma"), ef)

                ' Any failure shows the events and returns False, which
                ' StartWindowsFormApplication turns into exit code 2. WatchStop in Finally pairs
                ' with WatchStart on every path.
                Me.EventMan.Display()
            Finally

                Me.GlobalLogger.WatchStop(ProductInternalCode, "Procedure proInit ended.")
            End Try

            Return boRes
        End Function

        Protected Overridable Function proConnect() As Boolean
            Dim boRes As Boolean = False
            ' boConnected is the result. boRes only marks that the connection string in use should
            ' be written back to the registry.
            Dim boConnected As Boolean = False

            Try
                If (ShowSplashScreen) Then
                    SplashScreen.SetStatus(GetString("Collegamento al database..."))
                End If
                Me.GlobalLogger.WatchStart(ProductInternalCode, "Procedure proConnect started.")

                Dim cnnData As clConnectionManager = Me.ConnectionMan(ADRApp.DATA_DB_KEY)

                ' The test counts ONU rows. Only a count above 0 and below Integer.MaxValue counts
                ' as connected, so a database with an empty ONU table is treated as not working.
                Dim sConnectionQuery As String = "SELECT COUNT(ID) FROM ONU"
                Dim iTestRecordCountMinimum% = Integer.MaxValue
                Dim iTestRecordCountReturned% = 0

                ' The data database is always SQLite. Its default file is the DATA_DB_KEY database
                ' in the Resources folder under the application directory.
                cnnData.DatabaseType = Framework.Data.enDBMSTypes.SQLite
                cnnData.DefaultDatabaseName = DATA_DB_KEY
                cnnData.DefaultDatabasePath = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Resources")

                ' With no stored settings, the default local connection is used and marked for
                ' saving once it works.
                If (Not cnnData.LoadFromRegistry) Then
                    cnnData.MyConnection.ConnectionString = cnnData.DefaultLocalConnection.ConnectionString
                    boRes = True
                End If

                iTestRecordCountReturned = cnnData.TestConnectionWithQuery(cnnData.MyConnection, sConnectionQuery)

                If (iTestRecordCountReturned > 0 AndAlso iTestRecordCountReturned < iTestRecordCountMinimum) Then
                    Me.GlobalLogger.AppendLine(ADRApp.DATA_DB_KEY, enGlobalLoggerSeverity.Info, "Connected to ADR database")
                    boConnected = True
                Else
                    ' The stored connection failed (for example, it returned a count of 0), so the
                    ' default local connection is tried once and saved if it works.
                    Me.GlobalLogger.AppendLine(ADRApp.DATA_DB_KEY, enGlobalLoggerSeverity.Warning, String.Format("Current connection string not working: '{0}'; trying default", cnnData.MyConnection.ConnectionString))
                    'Try Default Connection
                    cnnData.MyConnection.ConnectionString = cnnData.DefaultLocalConnection.ConnectionString
                    iTestRecordCountReturned = cnnData.TestConnectionWithQuery(cnnData.MyConnection, sConnectionQuery)
                    If (iTestRecordCountReturned > 0 AndAlso iTestRecordCountReturned < iTestRecordCountMinimum) Then
                        Me.GlobalLogger.AppendLine(ADRApp.DATA_DB_KEY, enGlobalLoggerSeverity.Info, "Connected to ADR database")
                        boRes = True
                        boConnected = True
                    Else
                        Me.GlobalLogger.AppendLine(ADRApp.DATA_DB_KEY, enGlobalLoggerSeverity.Warning, String.Format("Default connection string not working: '{0}'", cnnData.MyConnection.ConnectionString))
                    End If
                End If

                If (boConnected) Then
                    ' The caption and internal code are read here, and proActivation needs them
                    ' later.
                    Me.proConnectGetADRDetails(cnnData)
                    ' The data set's TableAdapters (ONU rows of the selectors, labels, reports) read the same database.
                    Global.Jallavik.ADR.Datasets.My.MySettings.Default("adrdataConnectionString") = cnnData.MyConnection.ConnectionString
                    If (boRes) Then
                        cnnData.SaveToRegistry()
                    End If
                Else
                    ' Without a data connection the events are shown, the main database is never
                    ' tried, and the method returns False (exit code 3).
                    Me.EventMan.Display()
                End If

                If (boConnected) Then
                    ' Both flags are reset so they now describe the main database only. Its
                    ' connection string is saved to the registry when boRes is True after the
                    ' connect call.
                    boConnected = False
                    boRes = False

                    ' From here on ConnectionKey names the main database. priGetDemoKey,
                    ' priSetDemoKey and ResetDemoKey all depend on this.
                    Me.ConnectionKey = ADRApp.MAIN_DB_KEY

                    Dim cnnMain As clConnectionManager = Me.ConnectionMan(Me.ConnectionKey)
                    If (cnnMain.LoadDatabaseTypeFromRegistry() = Framework.Data.enDBMSTypes.SQLite) Then
                        boConnected = Me.proConnectSQLite(cnnMain, boRes)
                    Else
                        ' The embedded SQL install event dumper is registered only on the SQL
                        ' client path.
                        Me.EventMan.RegisterEventDumperExtensionType(GetType(Framework.Data.Sql.clEmbeddedSQLInstallEventDumperExtension))

                        boConnected = Me.proConnectSQLClient(cnnMain, boRes)
                    End If

                    If (boConnected) Then
                        Dim sMsg As String = "Connesso a " & cnnMain.DefaultDatabaseName
                        If (boRes) Then cnnMain.SaveToRegistry()

                        ' The default context factory type is set only after the main database is
                        ' connected, and the later update and demo key steps depend on it.
                        clConnectionManager.DbContextFactoryDefaultType = GetType(Entities.Main.adrmanDbContextFactory)

                        My.Settings.DatabaseDS = sMsg
                    End If
                End If


            Catch ex As Exception
                boConnected = False

                Dim ef = ex

                Me.EventMan.Generate(GetString("Errore fatale in fase di caricamento del programma"), ef)

                Me.EventMan.Display()
            Finally

                Me.GlobalLogger.WatchStop(ProductInternalCode, "Procedure proConnect ended.")
            End Try

            Return boConnected
        End Function

        Protected Function proConnectGetADRDetails(cnnData As clConnectionManager) As Boolean
            Dim boRes As Boolean = False
            ' Reads the newest adrVersione row (highest ID). The loop below therefore runs at most
            ' once, and a NULL column becomes an empty string.
            Dim sSQL As String = "SELECT * FROM adrVersione ORDER BY ID DESC LIMIT 1"

            Try
                Me.GlobalLogger.WatchStart(ProductInternalCode, "Procedure proConnectGetADRDetails started.")
                ' The provider-specific connection and command come from the factory for the data
                ' database's type.
                Dim dbtDataModule As Framework.Data.DataToolsFactory = Framework.Data.DataToolsFactory.Current(cnnData.DatabaseType)
                Dim sConnectionString As String = cnnData.MyConnection("proConnectGetADRDetails").ConnectionString
                Using connection As System.Data.Common.DbConnection = dbtDataModule.Activate(Of System.Data.Common.DbConnection)(sConnectionString)
                    connection.Open()
                    If (connection.State = ConnectionState.Open) Then
                        Using command As System.Data.Common.DbCommand = dbtDataModule.Activate(Of System.Data.Common.DbCommand)(sSQL, connection)
                            Using reader As System.Data.Common.DbDataReader = command.ExecuteReader()
                                While (reader.Read())
                                    Me.ADRCaption = CStr(NotNull(reader("ADR"), String.Empty))
                                    Me.ADRInternal = CStr(NotNull(reader("CI"), String.Empty))

                                End While
                            End Using
                        End Using
                        connection.Close()
                    End If
                End Using


            Catch ex As Exception
                boRes = False
                ' Errors are logged as warnings under the data database area, and the caption and
                ' internal code keep their earlier values.
                Me.GlobalLogger.Append(ADRApp.DATA_DB_KEY, enGlobalLoggerSeverity.Warning, ex)
            Finally
                Me.GlobalLogger.WatchStop(ProductInternalCode, "Procedure proConnectGetADRDetails ended.")
            End Try

            Return boRes
        End Function

        Protected Overridable Function proActivation(ByVal args() As String) As Boolean
            Dim boRes As Boolean = False

            Try
                Me.GlobalLogger.WatchStart(ProductInternalCode, "Procedure proActivation started.")

                ' The GUI is built with ADRInternal, so proConnect must have read it first.
                ' TasteSpicy is assigned before the resources are set.
                Dim cSpicyGUI As ISpicyGUI = New clNdujaGUI(String.Empty, ADRInternal)
                Dim sCurrentVersion As String = cSpicyGUI.GetLicenseValue(Of String)(enNdujaValueType.ADRVersion, String.Empty)
                Me.TasteSpicy = cSpicyGUI
                If (ShowSplashScreen) Then
                    SplashScreen.SetStatus(GetStringFormat("Verifica attivazione NDJ {0}...", sCurrentVersion))
                End If
                cSpicyGUI.Resource("Link.1") = GetString("Link.1")
                cSpicyGUI.Resource("Link.2") = GetString("Link.2")
                cSpicyGUI.Resource("Link.3") = GetString("Link.3")
                cSpicyGUI.Resource("Link.4") = GetString("Link.4")
                cSpicyGUI.Resource("StyleSheetNduja") = GetString("nduja")
                cSpicyGUI.Resource("WelcomeText") = GetString("ndujaWelcome")
                cSpicyGUI.Resource("RenewInText") = GetString("ndujaRenewIn")
                cSpicyGUI.Resource("RenewOutText") = GetString("ndujaRenewOut")
                cSpicyGUI.Resource("GraceText") = GetString("ndujaGrace")
                cSpicyGUI.Resource("RebuyText") = GetString("ndujaRebuy")

                ' The stored demo key is read before CheckActivation and passed in as
                ' DemoStartTimeStamp when it is not empty. After the check, priSetDemoKey stores a
                ' newly encoded stamp when it differs from this one.
                Dim sExpiredKey As String = priGetDemoKey()

                cSpicyGUI.Resource("logo256") = "<html><head><link rel=""Stylesheet"" href=""StyleSheetNduja"" /></head><body><p align=""center""><img src=""adrLogo256"" /></p></body></html>"
                cSpicyGUI.Resource("logo32") = My.Resources.adrLogos32

                If (Not String.IsNullOrEmpty(sExpiredKey)) Then cSpicyGUI.Configuration("DemoStartTimeStamp") = sExpiredKey

                boRes = cSpicyGUI.CheckActivation()

                priSetDemoKey(sExpiredKey)
            Catch ex As Exception
                boRes = False
                Dim ef As Exception = ex
                Me.GlobalLogger.Append(ef)
            Finally
                ' The dumper extension is registered even when activation fails, so the events it
                ' dumps can include licensing details.
                Me.EventMan.RegisterEventDumperExtensionType(GetType(Framework.Nduja.clBaseNdujaGUIEventDumperExtension))
                Me.GlobalLogger.WatchStop(ProductInternalCode, "Procedure proActivation ended.")
            End Try

            ' After a successful activation, each argument can turn features off. The enum value
            ' is stepped by 1 from Base up to AdrDataFullUpdates, and any enabled value whose name
            ' (upper-cased) ends the upper-cased argument is cleared. For example, "-noManager"
            ' clears Manager if Manager lies in that range.
            If (boRes AndAlso args IsNot Nothing AndAlso args.Length > 0) Then
                For Each s As String In args
                    s = s.ToUpperInvariant
                    Dim iFeature As enAppAvailableFeatures = enAppAvailableFeatures.Base
                    Do
                        If (Me.EnabledFeatures.HasFlag(iFeature)) Then
                            Dim sFeature As String = iFeature.ToString.ToUpperInvariant
                            If (s.EndsWith(sFeature)) Then
                                Me.EnabledFeatures = Me.EnabledFeatures And Not iFeature
                            End If
                        End If
                        iFeature += 1
                    Loop While iFeature <= enAppAvailableFeatures.AdrDataFullUpdates
                Next
            End If

            Return boRes
        End Function

        Private Function priInitGlobalLoggerSaver(ByVal Logger As clGlobalLogger, ByVal boSetConnectionString As Boolean) As Boolean
            Dim boRes As Boolean = False
            Try
                ' An existing saver is kept and counts as success. Otherwise the saver type is
                ' chosen by SaverDestination, and any other value leaves it Nothing and returns
                ' False.
                If (Me.GlobalLoggerSaver Is Nothing) Then
                    Dim oDestination As Object = Logger.Settings.Field("SaverDestination")
                    Dim sDestination As String = If(oDestination Is Nothing, String.Empty, oDestination.ToString)

                    If (sDestination = "FILE") Then
                        Me.cGlobalLoggerSaver = New clGlobalLoggerSaver(Logger)
                    ElseIf (sDestination = "DB") Then
                        If (boSetConnectionString) Then
                            Me.cGlobalLoggerSaver = New clGlobalLoggerSaverExtended(Logger, ConnectionMan(ADRApp.MAIN_DB_KEY))
                        Else
                            Me.cGlobalLoggerSaver = New clGlobalLoggerSaverExtended(Logger)
                        End If
                    End If

                    If (Not Me.GlobalLoggerSaver Is Nothing) Then
                        ' The logger's minimal severity is lowered to the saver's level, so the
                        ' logger does not filter out entries that the saver is set to keep.
                        If (Me.GlobalLoggerSaver.MinimalSeverity < Logger.MinimalSeverity) Then
                            Logger.MinimalSeverity = Me.GlobalLoggerSaver.MinimalSeverity
                        End If
                        boRes = True
                    End If
                Else
                    boRes = True
                End If

            Catch ex As Exception
                boRes = False
                Me.GlobalLogger.Append(ex)
            End Try

            Return boRes
        End Function

        Private Function priGetDemoKey() As String
            Dim sExpiredKey As String = String.Empty
            Try
                ' Reads the demo key from the fraBLOB row with the shared GUID on the current
                ' connection (the main database after proConnect). A missing row, a NULL value or
                ' any error gives an empty string, and the value is trimmed in Finally.
                Using adr As Entities.Main.adrman = Me.ConnectionMan(Me.ConnectionKey).DbContextFactory.Create
                    Dim g As Guid = New Guid("8b4a200b-1104-4079-b0df-36bea8311872")
                    Dim fra As Entities.Main.fraBLOB = adr.fraBLOB.Find(g)
                    If (fra IsNot Nothing) Then
                        If (fra.DS IsNot Nothing) Then
                            sExpiredKey = fra.DS
                        End If
                    End If
                End Using
            Catch
                sExpiredKey = String.Empty
            Finally
                sExpiredKey = sExpiredKey.Trim
            End Try
            Return sExpiredKey
        End Function

        Private Function priSetDemoKey(sOldValue As String) As Boolean
            Dim boRes As Boolean = False
            Try

                ' The stamp is rewritten only when a key was stored before, the licence is a demo
                ' with days left, and the GUI is a clNdujaGUI that can encode it.
                If (Not String.IsNullOrEmpty(sOldValue) AndAlso Me.TasteSpicy.IsDemo And Me.TasteSpicy.LeftDays(enNdujaIntervalType.Days) > 0 AndAlso TypeOf (Me.TasteSpicy) Is clNdujaGUI) Then
                    Dim sNewDS As String = DirectCast(Me.TasteSpicy, clNdujaGUI).Nduja.EncodeDemoStartTimeStamp()
                    If (sNewDS <> sOldValue) Then
                        Using adr As Entities.Main.adrman = Me.ConnectionMan(Me.ConnectionKey).DbContextFactory.Create()
                            Dim g As Guid = New Guid("8b4a200b-1104-4079-b0df-36bea8311872")
                            Dim fra As Entities.Main.fraBLOB = adr.fraBLOB.Find(g)
                            ' Only an existing row with a non-null value is updated. Unlike
                            ' ResetDemoKey, no row is created here.
                            If (fra IsNot Nothing AndAlso fra.DS IsNot Nothing) Then
                                fra.DS = sNewDS
                                adr.SaveChanges()
                                boRes = True
                            End If
                        End Using
                    End If
                End If
            Catch
                ' Failures are swallowed and only show up as a False result.
                boRes = False
            End Try
            Return boRes
        End Function

#End Region

    End Class
End Namespace
