' Runs the desktop application's life cycle on top of BaseApp. Start reads logging options from
' the command line. StartWindowsFormApplication runs a fixed chain of steps (initialisation,
' database connection, global configuration, activation, statistics, schema updates, login) and
' then the main-window loop, while StartConsoleApplication hands the arguments to a console
' runner. Each step reports through EventMan and GlobalLogger, and the first step that fails stops
' the chain with its own exit code. State is shared through instance fields and through BaseApp's
' GlobalGUID and GlobalObject stores: proInit registers the directive GUIDs that Login and
' proLoginChangeDirective compare against, and the logger saver, scheduler and activation object
' created on the way are saved or disposed when the window loop ends. Search settings, a cached
' window title and a cache of localised report strings are kept here as well.
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.Users

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer
Imports Jallavik.Framework.Nduja
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Security
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Data.Sql
Imports Jallavik.Framework.UI.Nduja.Alfred
Imports Jallavik.Framework.UI.Icons

Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.UI.SharedComponents.Calendar
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Framework.Users.LDAP

Namespace Global.Jallavik.Macchine.App

	''' <summary>
	''' Members that read the database (GenerateStats, RunUpdates, Login, proInitGlobalConfig) rely
	''' on proConnect having already filled ConnectionMan, which is why they come after it in the
	''' startup chain.
	''' </summary>
	Public Class CEMApp
		Inherits BaseApp

#Region "Private shared fields"

		''' <summary>
		''' Checked by most startup steps before they touch the splash screen; when False, proInit
		''' never shows it. WindowsFormApplicationLoop still sets a status without checking.
		''' </summary>
		Private boShowSplashScreen As Boolean = True
		''' <summary>
		''' Created at most once, by priInitGlobalLoggerSaver, from command-line options in Start or
		''' from logger settings stored in the database. It stays Nothing when no FILE or DB
		''' destination was given. It is saved and disposed at the end of
		''' WindowsFormApplicationLoop.
		''' </summary>
		Private cGlobalLoggerSaver As clGlobalLoggerSaver = Nothing
		''' <summary>
		''' Filled lazily by the Scheduler property. WindowsFormApplicationLoop reads this field
		''' directly, so it saves and disposes a scheduler only if one was created.
		''' </summary>
		Private cScheduler As clTaskScheduler = Nothing

		''' <summary>
		''' Filled on first read of LocalReportDataSource from the localisation XML under the
		''' program folder.
		''' </summary>
		Private dsLocalReportDataSource As DataSet = Nothing

		''' <summary>
		''' Set only through proLoginReadOnlyMode in this class, when RunUpdates finds a database
		''' newer than required and the user picks read-only use.
		''' </summary>
		Private boReadOnlyMode As Boolean = False

		''' <summary>
		''' Holds the text of the current search. It is set only from within the assembly through
		''' the Friend setter.
		''' </summary>
		Private sSearchQuery As String = String.Empty
		''' <summary>
		''' Nothing means no table was ever selected. Removing the last table through SearchTable
		''' leaves an empty list, not Nothing. Setting a SearchConsumer resets it to Nothing.
		''' </summary>
		Private lisSearchTables As List(Of String) = Nothing
		Private bySearchScope As enSearchScope = enSearchScope.All
		''' <summary>
		''' When set, the search is tied to one document and the table selection is dropped (see the
		''' SearchConsumer setter).
		''' </summary>
		Private cSearchConsumer As Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer = Nothing

		''' <summary>
		''' Created on first read of ThemeMan as a CEMThemeManager.
		''' </summary>
		Private cThemeMan As ThemeManager = Nothing

#End Region

#Region "Public shared properties"

		Public Property ShowSplashScreen() As Boolean
			Get
				Return Me.boShowSplashScreen
			End Get
			Set(ByVal value As Boolean)
				Me.boShowSplashScreen = value
			End Set
		End Property

		Public ReadOnly Property GlobalLoggerSaver() As clGlobalLoggerSaver
			Get
				Return Me.cGlobalLoggerSaver
			End Get
		End Property

		''' <summary>
		''' The first read asks clTaskScheduler.Current for the shared instance and keeps it in the
		''' field. In the shown code the first read happens during login, in
		''' UserMan_ConfigurationLoadedOnApplicationLaunch.
		''' </summary>
		Public ReadOnly Property Scheduler() As clTaskScheduler
			Get
				If Me.cScheduler Is Nothing Then
					Me.cScheduler = clTaskScheduler.Current(GetType(clTaskScheduler))
				End If
				Return Me.cScheduler
			End Get
		End Property

		Public ReadOnly Property LocalReportDataSource() As DataSet
			Get
				If Me.dsLocalReportDataSource Is Nothing Then
					' The DataSet is created before ReadXml runs. If the XML is missing or
					' unreadable, the field keeps an empty DataSet and later reads do not retry,
					' so GetStringByRow finds no table and falls back to its default.
					Try
						Me.dsLocalReportDataSource = New DataSet("LocalReport")
						Me.dsLocalReportDataSource.ReadXml(My.Application.Info.DirectoryPath & "\Resources\XML\Localisation.xml")
					Catch ex As Exception
						' Threat this exception always as a non-critical error
					End Try
				End If
				Return Me.dsLocalReportDataSource
			End Get
		End Property

		''' <summary>
		''' Login skips the user login entirely when this is True, and WindowsTitle adds a read-only
		''' label to the title text it builds.
		''' </summary>
		Public Overridable Property ReadOnlyMode() As Boolean
			Get
				Return Me.boReadOnlyMode
			End Get
			Protected Set(ByVal value As Boolean)
				Me.boReadOnlyMode = value
			End Set
		End Property

		Public Property SearchQuery() As String
			Get
				Return Me.sSearchQuery
			End Get
			Friend Set(ByVal value As String)
				Me.sSearchQuery = value
			End Set
		End Property

		''' <summary>
		''' Default indexed property: app("TableName") tells whether that table is part of the
		''' search selection. A Nothing or empty list answers False for every name.
		''' </summary>
		Default Public Property SearchTable(ByVal sTableName As String) As Boolean
			Get
				Dim boRetVal As Boolean = False
				If Me.lisSearchTables IsNot Nothing AndAlso Me.lisSearchTables.Count > 0 Then
					boRetVal = Me.lisSearchTables.Contains(sTableName)
				End If
				Return boRetVal
			End Get

			Friend Set(ByVal value As Boolean)

				' Setting True creates the list if needed and adds the name once, skipping
				' duplicates. Setting False removes the name. False on a Nothing list does
				' nothing, so the getter treats Nothing and empty the same way.
				If Me.lisSearchTables Is Nothing Then
					If value Then
						Me.lisSearchTables = New List(Of String) From {sTableName}
					End If
				Else
					If value Then
						If Not Me.lisSearchTables.Contains(sTableName) Then
							Me.lisSearchTables.Add(sTableName)
						End If
					Else
						If Me.lisSearchTables.Contains(sTableName) Then
							Me.lisSearchTables.Remove(sTableName)
						End If
					End If
				End If

			End Set
		End Property

		''' <summary>
		''' Returns the live list rather than a copy. Callers see later changes and may receive
		''' Nothing.
		''' </summary>
		Public ReadOnly Property SearchTableList() As List(Of String)
			Get
				Return Me.lisSearchTables
			End Get
		End Property

		''' <summary>
		''' Normally driven by the SearchConsumer setter, but it can also be set directly from
		''' within the assembly.
		''' </summary>
		Public Property SearchScope() As enSearchScope
			Get
				Return Me.bySearchScope
			End Get
			Friend Set(ByVal value As enSearchScope)
				Me.bySearchScope = value
			End Set
		End Property

		Public Property SearchConsumer() As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer
			Get
				Return Me.cSearchConsumer
			End Get
			Friend Set(ByVal value As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer)

				' A consumer narrows the search to the current document and discards the table
				' selection. Clearing the consumer falls back to TableSelection when tables are
				' selected, and to All otherwise.
				Me.cSearchConsumer = value

				If Me.cSearchConsumer Is Nothing Then
					If Me.lisSearchTables IsNot Nothing AndAlso Me.lisSearchTables.Count > 0 Then
						Me.SearchScope = enSearchScope.TableSelection
					Else
						Me.SearchScope = enSearchScope.All
					End If
				Else
					Me.lisSearchTables = Nothing
					Me.SearchScope = enSearchScope.CurrentDocument
				End If

			End Set
		End Property

#End Region

#Region "Public shared enumerations"

		''' <summary>
		''' Stored as a Byte. The numeric values 0, 1 and 2 are fixed explicitly.
		''' </summary>
		Public Enum enSearchScope As Byte

			All = 0
			CurrentDocument = 1
			TableSelection = 2

		End Enum

#End Region

#Region "Public shared properties overrides"

		''' <summary>
		''' Cache for WindowsTitle. It is rebuilt only when empty, which happens at first read and
		''' after PublicName is set.
		''' </summary>
		Private sWindowsTitle As String = String.Empty
		Public Overrides ReadOnly Property WindowsTitle() As String
			Get

				If String.IsNullOrEmpty(Me.sWindowsTitle) Then

					Dim stBuffAppName As New System.Text.StringBuilder(Me.PublicName)
					With My.Application.Info.Version
						' Versions with Minor 18 or higher get a named release. Build 1 to 12 map
						' to month names and 21 to 24 to seasons, each followed by a literal 20
						' and then Minor, so Minor 19 yields a label ending in 2019. Any other
						' Build is written as its number in the same pattern.
						If .Minor >= 18 Then
							Select Case .Build
								Case 1 : stBuffAppName.AppendFormat(" January 20{0} Update", .Minor)
								Case 2 : stBuffAppName.AppendFormat(" February 20{0} Update", .Minor)
								Case 3 : stBuffAppName.AppendFormat(" March 20{0} Update", .Minor)
								Case 4 : stBuffAppName.AppendFormat(" April 20{0} Update", .Minor)
								Case 5 : stBuffAppName.AppendFormat(" May 20{0} Update", .Minor)
								Case 6 : stBuffAppName.AppendFormat(" June 20{0} Update", .Minor)
								Case 7 : stBuffAppName.AppendFormat(" July 20{0} Update", .Minor)
								Case 8 : stBuffAppName.AppendFormat(" August 20{0} Update", .Minor)
								Case 9 : stBuffAppName.AppendFormat(" September 20{0} Update", .Minor)
								Case 10 : stBuffAppName.AppendFormat(" October 20{0} Update", .Minor)
								Case 11 : stBuffAppName.AppendFormat(" November 20{0} Update", .Minor)
								Case 12 : stBuffAppName.AppendFormat(" December 20{0} Update", .Minor)
								Case 21 : stBuffAppName.AppendFormat(" Spring 20{0} Update", .Minor)
								Case 22 : stBuffAppName.AppendFormat(" Summer 20{0} Update", .Minor)
								Case 23 : stBuffAppName.AppendFormat(" Autumn 20{0} Update", .Minor)
								Case 24 : stBuffAppName.AppendFormat(" Winter 20{0} Update", .Minor)
								Case Else : stBuffAppName.AppendFormat(" {0} 20{1} Update", .Build.ToString(), .Minor)
							End Select
							' Revision 1 to 9 is a plain patch number: Revision 3 appends " (Patch
							' 3)". Revision 0 adds nothing.
							If .Revision > 0 And .Revision < 10 Then
								stBuffAppName.AppendFormat(" (Patch {0})", .Revision)
							Else
								' From 10 upward, 10 is added and the first two digits are split.
								' Revision 12 becomes 22, giving " 2 (Patch 2)". Revision 20
								' becomes 30, giving " 3" with no patch because the second digit
								' is 0.
								If .Revision >= 10 Then
									Dim sRev As String = (.Revision + 10).ToString("00")
									Dim sRev1 As String = (sRev).Substring(0, 1)
									Dim sRev2 As String = (sRev).Substring(1, 1)
									If sRev2 = "0" Then
										stBuffAppName.AppendFormat(" {0}", sRev1)
									Else
										stBuffAppName.AppendFormat(" {0} (Patch {1})", sRev1, sRev2)
									End If
								End If
							End If
						Else
							stBuffAppName.AppendFormat(" ({0}.{1}.{2}) build {3}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
						End If
					End With 'My.Application.Info.Version

					' The beta and read-only suffixes are stored in the cached text, so they
					' reflect the state at the time the title was built.
					If Me.PublicBeta Then stBuffAppName.Append(" BETA")
					If Me.ReadOnlyMode Then stBuffAppName.AppendFormat(" ({0})", GetString("Sola lettura"))

					Me.sWindowsTitle = stBuffAppName.ToString()

				End If

				Return Me.sWindowsTitle

			End Get
		End Property

		Public Overrides Property PublicName() As String
			Get
				Return MyBase.PublicName
			End Get
			Set(ByVal value As String)
				MyBase.PublicName = value
				' Clearing the cache makes the next WindowsTitle read rebuild the title with the
				' new name. proInitGlobalConfig and the per-user configuration can rename the
				' application this way after startup.
				Me.sWindowsTitle = String.Empty
			End Set
		End Property

#End Region

#Region "Public overriding properties"

		Public Overrides ReadOnly Property ProductInternalCode() As String
			Get
				' Used as the log category in the watch and info lines written by the startup
				' steps.
				Return "CEMFUL"
			End Get
		End Property

		Public Overrides ReadOnly Property DatabaseInternalCode(ByVal iDatabaseVersion As Integer) As String
			Get
				' Maps a schema version to the product code its revision is checked under;
				' RunUpdates probes these codes from newest to oldest. For example, 40 gives
				' CEM474, and 61 (the version RunUpdates requires) falls to Case Else and gives
				' CEMR02.
				Select Case iDatabaseVersion
					Case 0 To 29 : Return "CEMFUL"
					Case 30 : Return "CEM471"
					Case 31 To 33 : Return "CEM472"
					Case 34 To 51 : Return "CEM474"
					Case 52 To 56 : Return "CEMR01"
					Case Else : Return "CEMR02"
				End Select
			End Get

		End Property

		Public Overrides ReadOnly Property ThemeMan() As ThemeManager
			Get
				' Created on first read and kept for the life of the application.
				If cThemeMan Is Nothing Then
					cThemeMan = New CEMThemeManager()
				End If
				Return cThemeMan
			End Get
		End Property

#End Region

#Region "Public shared progedure"

		Public Overrides Function Start(args As String()) As Boolean
			' Options are parsed only when the base start succeeded. Any error while parsing is
			' logged and does not change the result.
			Dim boRetVal As Boolean = MyBase.Start(args)
			If boRetVal Then
				Try

					If args IsNot Nothing AndAlso args.Length > 0 Then
						Dim iLastArgument As Integer = args.Length - 1
						Dim boTrue As Boolean = False
						Dim boGlobaLoggerOutputFound As Boolean = False
						For i As Integer = 0 To iLastArgument
							Dim sKey As String = args(i).ToUpperInvariant()
							' The first argument whose upper-cased text ends in LOGTO (so /logto
							' or -LogTo both match) turns on option parsing for the arguments that
							' follow it.
							If Not boTrue AndAlso sKey.EndsWith("LOGTO") Then
								boTrue = True
							ElseIf boTrue AndAlso Not boGlobaLoggerOutputFound Then
								' Numbers 0 to 10 set the saver's minimal severity and parsing
								' continues, so "/logto 3 db" sets severity 3 and destination DB.
								' Numbers outside that range are ignored.
								If IsNumeric(sKey) Then
									Dim iKey As Integer = CInt(sKey)
									If iKey >= 0 And iKey <= 10 Then
										Me.GlobalLogger.Settings.Field("SaverMinimalSeverity") = CByte(iKey)
									End If
								ElseIf sKey = "FILE" Then
									Me.GlobalLogger.Settings.Field("SaverDestination") = sKey
									Me.GlobalLogger.Settings.Field("SaverMode") = CByte(1)
								ElseIf sKey = "DB" Then
									Me.GlobalLogger.Settings.Field("SaverDestination") = sKey
									Me.GlobalLogger.Settings.Field("SaverMode") = CByte(0)
									boGlobaLoggerOutputFound = True
								Else
									Me.GlobalLogger.Settings.Field("SaverDestination") = "FILE"
									Me.GlobalLogger.Settings.Field("SaverMode") = CByte(1)
									' The file name keeps the case it was given in (sKey is
									' upper-cased, and a file system that tells case apart would
									' name another folder), and any quotes are dropped. DB or a
									' file name ends parsing, and numbers after it are ignored.
									Me.GlobalLogger.Settings.Field("SaverFileName") = If(args(i).Contains(""""), args(i).Replace("""", String.Empty), args(i))
									boGlobaLoggerOutputFound = True
								End If
							End If
						Next

						' No database connection exists yet, so the saver is created without
						' ConnectionMan. proConnect attaches the connection to a DB saver later.
						If boTrue Then priInitGlobalLoggerSaver(Me.GlobalLogger, False)

					End If

				Catch ex As Exception
					Me.GlobalLogger.Append(ex)
				End Try
			End If
			Return boRetVal
		End Function

		Public Overrides Function StartWindowsFormApplication(args As String()) As Integer
			Dim iRetVal As Integer = 0

			' Framework users are enabled here because proInitGlobalConfig checks this flag. The
			' name and the HTML rendering helper type are set before any window is built.
			Me.EventMan.UseFrameworkUsers = True
			clAutorizzazioneUtente.GruppoOperazioniMassimo = 2
			Me.PublicName = "CEM4"
			Global.Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Global.Jallavik.Macchine.Core.UI.HtmlRenderer.CEMHtmlRenderingHelper))

			' Each step runs only if the one before it succeeded. The first failure sets its own
			' code, from 2 for proInit up to 7 for Login, while 0 means the main window loop ran.
			' GenerateStats returns nothing and cannot stop the chain.
			If Me.proInit() Then

				If Me.proConnect() Then

					If Me.proInitGlobalConfig() Then

						If Me.proActivation() Then

							Me.GenerateStats()

							' RunUpdates may switch to read-only mode when the database is newer
							' than this program; Login then returns True without asking for a
							' user.
							If Me.RunUpdates() Then

								If Me.Login() Then

									Me.WindowsFormApplicationLoop()

								Else
									iRetVal = 7
								End If

							Else
								iRetVal = 6
							End If

						Else
							iRetVal = 5
						End If

					Else
						iRetVal = 4
					End If

				Else
					iRetVal = 3
				End If

			Else
				iRetVal = 2
			End If

			Return iRetVal
		End Function

		Public Overrides Function StartConsoleApplication(ByVal args As String()) As Integer
			' Returns 2 when Init fails or anything throws; otherwise returns whatever the console
			' runner's commands return.
			Dim iRetVal As Integer = 0
			Try
				Dim cAppConsole As New CEMConsole(args)

				If cAppConsole.Init() Then
					iRetVal = cAppConsole.ExecuteCommands()
				Else
					iRetVal = 2
				End If

			Catch ex As Exception
				iRetVal = 2
			End Try
			Return iRetVal
		End Function

		Public Overrides Function WindowsFormApplicationLoop() As Boolean
			Dim boRetVal As Boolean = True

			SplashScreen.SplashScreen.SetStatus(GetString("Caricamento finestra principale..."))

			' Needs the logged-in user's GUID, so it relies on Login having already set
			' clUtente.CurrentUser.
			clFileSharingConnectionManager.Init(clUtente.CurrentUser.UserGUID)

			Dim frmMainForm As New mdiMain
			' The form is registered for thread-safe calls and as the owner of EventMan's windows
			' before it runs, so events raised later have a parent window.
			clThreadSafeCalls.MainForm = frmMainForm
			Me.EventMan.OwnerForm = frmMainForm
			' The activation object from proActivation either filters window messages for the
			' whole application or, if it is not a message filter, checks for updates once against
			' the main form.
			If Me.TasteSpicy IsNot Nothing Then
				If TypeOf (Me.TasteSpicy) Is System.Windows.Forms.IMessageFilter Then
					System.Windows.Forms.Application.AddMessageFilter(DirectCast(Me.TasteSpicy, System.Windows.Forms.IMessageFilter))
				Else
					Me.TasteSpicy.CheckUpdates(frmMainForm)
				End If
			End If

			' Application.Run blocks until the main form closes. If RunAgain is set at that point,
			' the culture and locale dataset are reloaded and a fresh main form replaces the old
			' one, so every control is rebuilt under the new culture.
			Do
				If Me.RunAgain Then
					My.Application.ChangeUICulture(Localisation)
					Me.LocaleDataSet = GetResource(Of DataSet)("LocalDataSet")

					frmMainForm?.Close() : frmMainForm = Nothing
					Me.RunAgain = False

					frmMainForm = New mdiMain
					clThreadSafeCalls.MainForm = frmMainForm
					Me.EventMan.OwnerForm = frmMainForm
				End If

				System.Windows.Forms.Application.Run(frmMainForm)

				' Temporary files are cleaned and settings saved after every pass; a failure here
				' is only logged so the loop can continue.
				Try
					TempFiles.Clean()
					My.Settings.Save()
				Catch ex As Exception
					Me.GlobalLogger.Append(ex)
				End Try

			Loop While Me.RunAgain

			Try

				' When the update launcher reports that the program must close, the launcher is
				' killed before shutdown continues.
				If Me.TasteSpicy IsNot Nothing AndAlso _
				   Me.TasteSpicy.AutoUpdater IsNot Nothing AndAlso _
				   Me.TasteSpicy.AutoUpdater.Launcher.NeedClose Then
					Me.TasteSpicy.AutoUpdater.Launcher.LauncherKill()
				End If

				' Reads the field, not the Scheduler property, so no scheduler is created just to
				' be saved.
				If Not Me.cScheduler Is Nothing Then
					Me.cScheduler.Save()
					Me.cScheduler.Dispose()
				End If

			Catch ex As Exception
				Me.GlobalLogger.Append(ex)
			Finally
				' The exit message and the logger flush are in Finally, so they run even when the
				' launcher or scheduler step throws.
				Me.EventMan.GenerateExitMessage()
				If Me.GlobalLoggerSaver IsNot Nothing Then
					Me.GlobalLoggerSaver.Save()
					Me.GlobalLoggerSaver.Dispose()
				End If
			End Try

			' The application object disposes itself before returning. The result is always True.
			Me.Dispose()

			Return boRetVal
		End Function

#End Region

#Region "Public overriding procedures"

		Public Overridable Sub GenerateStats()
			Try
				' The watch started here is stopped in Finally whatever happens, so the log always
				' pairs start and end.
				If Me.ShowSplashScreen Then SplashScreen.SplashScreen.SetStatus(GetString("Generazione dei contatori delle statistiche..."))
				Me.GlobalLogger.WatchStart(Me.ProductInternalCode, "Procedure GenerateStats() started.")

				' Statistics are built only when the locale dataset has a TipoFascicoloTecnico
				' table; otherwise only the start and end of the watch are logged.
				Dim tblTipoFascicoloTecnicoTableAdapterTemp As DataTable = If(Me.LocaleDataSet.Tables.Contains("TipoFascicoloTecnico"), Me.LocaleDataSet.Tables("TipoFascicoloTecnico"), Nothing)
				If tblTipoFascicoloTecnicoTableAdapterTemp IsNot Nothing Then
					Dim dsTempQuery As New cemfuDataSet
					' Counters use the connection named Counter under the current connection key,
					' not the default connection.
					Dim cTempContatore As New clContatore(Me.ConnectionMan(Me.ConnectionKey).MyConnection("Counter").ConnectionString, dsTempQuery)

					Dim diStats As Dictionary(Of String, Integer) = Nothing
					Dim cStats As Dictionary(Of String, Integer) = Nothing

					' GetCounterStats fills both dictionaries by reference and returns a count.
					' Both dictionaries are stored in GlobalObject whatever the count, even if
					' they are still Nothing.
					Dim iStatsCount As Integer = cTempContatore.GetCounterStats(tblTipoFascicoloTecnicoTableAdapterTemp, diStats, cStats)
					Me.GlobalObject("Stats.CI") = cStats
					Me.GlobalObject("Stats.DS") = diStats

					' With at least one statistic, the stats dump extension is registered and the
					' counters are written back; with none, the extension is unregistered. Because
					' RunUpdates calls this again after an upgrade, the registration follows the
					' latest count.
					If iStatsCount > 0 Then
						Me.EventMan.RegisterEventDumperExtensionType(GetType(Core.Log.clStatsEventDumperExtension))
						If cTempContatore.Update() Then
							Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "Generated or found {0} stats on database", iStatsCount)
						End If
					Else
						Me.EventMan.UnRegisterEventDumperExtensionType(GetType(Core.Log.clStatsEventDumperExtension))
					End If
				End If

			Catch ex As Exception
				Me.GlobalLogger.Append(Me.ProductInternalCode, ex)
			Finally
				Me.GlobalLogger.WatchStop(Me.ProductInternalCode, "Procedure GenerateStats() ended.")
			End Try
		End Sub

		Public Overrides Function RunUpdates() As Boolean
			Dim boRetVal As Boolean = True

			If Me.ShowSplashScreen Then SplashScreen.SplashScreen.SetStatus(GetString("Aggiornamento del database..."))

			Try
				' Runs the versioned check on the current connection. An exception becomes a fatal
				' event, and any False result displays the pending event so the user sees why
				' startup stopped.
				boRetVal = Me.RunUpdates(Me.ConnectionMan(Me.ConnectionKey))
			Catch ex As Exception
				' Create an exceptional event
				boRetVal = False
				Me.EventMan.Generate(GetString("Errore fatale in fase di caricamento del programma"), ex)
			Finally
				If Not boRetVal Then
					' Show an event result to the user, if needed
					Me.EventMan.Display()
				End If
			End Try
			Return boRetVal
		End Function

		Public Overrides Function RunUpdates(ByRef cConnectionMan As clConnectionManager) As Boolean
			Dim boRetVal As Boolean = True
			Dim iVersion As Integer = 0
			Dim sAsync As String = String.Empty

			' 61 is the schema version this program requires. Its product code, CEMR02, is probed
			' first.
			cConnectionMan.VersionRequired = 61
			Dim cFixer As New clAutoFixer(cConnectionMan)
			iVersion = cFixer.RevisionCheck(Me.DatabaseInternalCode(cConnectionMan.VersionRequired))

			' A zero version means no revision was found under the current code. A compatibility
			' report is then collected, and older codes are tried for versions 56, 51, 31, 30 and
			' 0 in turn until one returns a version. A database recorded under CEM474 is found by
			' the second fallback probe.
			If iVersion = 0 Then
				sAsync = cFixer.CheckCompatibility()
				iVersion = cFixer.RevisionCheck(Me.DatabaseInternalCode(56))
				If iVersion = 0 Then
					iVersion = cFixer.RevisionCheck(Me.DatabaseInternalCode(51))
				End If
				If iVersion = 0 Then
					iVersion = cFixer.RevisionCheck(Me.DatabaseInternalCode(31))
				End If
				If iVersion = 0 Then
					iVersion = cFixer.RevisionCheck(Me.DatabaseInternalCode(30))
				End If
				If iVersion = 0 Then
					iVersion = cFixer.RevisionCheck(Me.DatabaseInternalCode(0))
				End If
			End If

			cConnectionMan.Version = iVersion
			' The fixer always targets the code of the required version, whichever code the
			' current version was found under.
			cFixer.Product = Me.DatabaseInternalCode(cConnectionMan.VersionRequired)

			' A database newer than required raises event 356 with both versions. Only an answer
			' equal to value 4 leads to the read-only login; the result is then whether read-only
			' mode was actually set. Any other answer stops startup.
			If cConnectionMan.Version > cConnectionMan.VersionRequired Then
				Dim drEventResult As enMsgBoxResult = enMsgBoxResult.OK
				If Me.EventMan.Generate(356, New String() {cConnectionMan.Version.ToString(), cConnectionMan.VersionRequired.ToString()}) Then
					drEventResult = Me.EventMan.Display()
				End If
				If drEventResult = CType(4, enMsgBoxResult) Then
					Me.proLoginReadOnlyMode()
					boRetVal = Me.ReadOnlyMode
				Else
					boRetVal = False
				End If
			ElseIf cConnectionMan.Version = 0 Then
				boRetVal = False
				If Me.EventMan.Generate(353, New String() {}) Then Me.EventMan.Display()
			ElseIf cConnectionMan.Version < cConnectionMan.VersionRequired Then
				If String.IsNullOrEmpty(sAsync) Then
					boRetVal = Me.EventMan.Generate(350, New String() {})
				Else
					boRetVal = Me.EventMan.Generate(360, New String() {sAsync})
				End If
				If boRetVal AndAlso Me.EventMan.Display() = enMsgBoxResult.Yes Then
					Dim frmUpdate As New frmFixProgress
					' The progress form runs the fixer and returns the version it reached.
					' Statistics are rebuilt only when that equals the required version.
					cConnectionMan.Version = frmUpdate.Action(cFixer)
					If (cConnectionMan.Version = cConnectionMan.VersionRequired) Then GenerateStats()
				End If
			End If

			Return boRetVal
		End Function

		Public Overridable Function Login() As Boolean
			Dim boRetVal As Boolean = False

			' In read-only mode, proLoginReadOnlyMode has already installed the current user, so
			' Login returns True at once.
			If Not Me.ReadOnlyMode Then
				Try
					If Me.ShowSplashScreen Then SplashScreen.SplashScreen.SetStatus(GetString("Caricamento dati della società..."))

					Dim drSocieta As cemfuDataSet.SocietaRow = Nothing
					Dim drNorma As cemfuDataSet.NormaRow = Nothing
					Dim drUtente As cemfuDataSet.UtenteRow = Nothing
					Dim cTempUtente As clUtente = Nothing

					Dim gTempSocietaGUID As Guid = Guid.Empty
					Dim gTempDirectiveGUID As Guid = Guid.Empty
					Dim gTempLoginDirectiveGUID As Guid = Guid.Empty
					Dim boAskSocietaData As Boolean = False
					Dim bTempInitLogin As Boolean = True
					Dim boLoginPassed As Boolean = False
					' The last user name saved in settings, used to prefill the credentials form.
					Dim sTempUserName As String = My.Settings.UtenteDS

					Dim tempUserMan As New UserMan

					' Fixed GUIDs for the built-in administrator and guest. Mono starts empty and
					' receives the single user's GUID when the company has one.
					Me.GlobalGUID("Admin") = New Guid("00000000-0000-0000-0000-000000000010")
					Me.GlobalGUID("Guest") = New Guid("00000000-0000-0000-0000-000000000090")
					Me.GlobalGUID("Mono") = Guid.Empty

					' Sets Cancel on every exception UserMan passes to this delegate.
					tempUserMan.ExceptionThrownDelegate = Sub(sender As UserMan, e As CancelEventArgs(Of Exception)) e.Cancel = True

					' Once UserMan has initialised, counts are taken in a chain and stored in
					' GlobalObject. CountProgetto runs only if CountAzienda is non-zero, and
					' CountMacchina only if CountProgetto is non-zero, so an empty database leaves
					' the later keys unset.
					tempUserMan.InitCompletedDelegate = Sub(sender As UserMan, e As System.ComponentModel.CancelEventArgs)
															Dim diQueries As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = CType(sender.Factory.Create("Queries"), Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
															Using cCountAzienda As New Global.Jallavik.DataObjects.Library.DataObjectCommand("CountAzienda", Nothing, {String.Empty})
																diQueries.Execute(sender.DataSource, cCountAzienda)
																Me.GlobalObject("CountAzienda") = cCountAzienda.ReturnValue
																If cCountAzienda.ReturnValue IsNot Nothing AndAlso CInt(cCountAzienda.ReturnValue) <> 0 Then
																	Using cCountProgetto As New Global.Jallavik.DataObjects.Library.DataObjectCommand("CountProgetto", Nothing, {String.Empty})
																		diQueries.Execute(sender.DataSource, cCountProgetto)
																		Me.GlobalObject("CountProgetto") = cCountProgetto.ReturnValue
																		If cCountProgetto.ReturnValue IsNot Nothing AndAlso CInt(cCountProgetto.ReturnValue) <> 0 Then
																			Using cCountMacchina As New Global.Jallavik.DataObjects.Library.DataObjectCommand("CountMacchina", Nothing, {String.Empty})
																				diQueries.Execute(sender.DataSource, cCountMacchina)
																				Me.GlobalObject("CountMacchina") = cCountMacchina.ReturnValue
																			End Using
																		End If
																	End Using
																End If
															End Using
														End Sub

					' Reads the company row returned by UserMan's command and gathers what the
					' later steps need: the flag to ask for company data, the single user, the
					' directive row and whether automatic login is allowed.
					tempUserMan.ExecutedCommandDelegate = Sub(sender As UserMan, e As CancelEventArgs(Of Global.Jallavik.DataObjects.Library.DataObjectCommand))
															  With e.Value
																  If .ReturnValue IsNot Nothing AndAlso TypeOf (.ReturnValue) Is cemfuDataSet.SocietaRow Then
																	  drSocieta = DirectCast(.ReturnValue, cemfuDataSet.SocietaRow)
																  Else
																	  drSocieta = Nothing
																  End If
															  End With

															  If drSocieta IsNot Nothing Then

																  ' A Stato of ZZZ makes Login ask for the company
																  ' data after the user has logged in.
																  If drSocieta.Stato = "ZZZ" Then boAskSocietaData = True

																  If drSocieta.UtenteRow IsNot Nothing Then
																	  drUtente = drSocieta.UtenteRow
																	  Me.GlobalGUID("Mono") = drUtente.GUID
																  End If

																  If Not drSocieta.IsGUIDDirettivaNull Then
																	  drNorma = sender.DataSource.Norma.FindByGUID(drSocieta.GUIDDirettiva)
																  End If

																  ' Automatic login needs flMonoutente set and True,
																  ' plus a linked user that is not the guest. A True
																  ' flag with no user row still gives False.
																  If Not drSocieta.IsflMonoutenteNull Then
																	  bTempInitLogin = drSocieta.flMonoutente
																	  If drUtente Is Nothing Then
																		  bTempInitLogin = False
																	  ElseIf drUtente.GUID = Me.GlobalGUID("Guest") Then
																		  bTempInitLogin = False
																	  End If
																  Else
																	  bTempInitLogin = False
																  End If

																  gTempSocietaGUID = drSocieta.GUID
																  Me.GlobalGUID("Societa") = gTempSocietaGUID
															  Else
																  ' Without a company row, the command is cancelled
																  ' and the exception ends Login through its outer
																  ' Catch as a fatal event.
																  e.Cancel = True
																  Throw New Exception(GetString("La società predefinita è stata eliminata e non è possibile ricostruirla."))
															  End If
														  End Sub

					tempUserMan.ShowingLoginFormDelegate = Sub(sender As UserMan, e As EventArgs(Of System.Windows.Forms.Form))
															   ' Prefills the credentials form with the user name
															   ' saved from the last successful login.
															   If TypeOf (e.Value) Is frmGenericCredentials Then
																   DirectCast(e.Value, frmGenericCredentials).UserName = sTempUserName
															   End If
														   End Sub

					' When the user's settings are loaded, per-user configuration (logger, theme,
					' file sharing, scheduler) is applied by
					' UserMan_ConfigurationLoadedOnApplicationLaunch.
					tempUserMan.UserConfigurationLoadedDelegate = AddressOf Me.UserMan_ConfigurationLoadedOnApplicationLaunch

					' Nothing below runs unless both Init and Sync succeed. In that case
					' boLoginPassed stays False and the failure branch further down runs.
					If tempUserMan.Init() Then
						If tempUserMan.Sync() Then

							If Me.ShowSplashScreen Then SplashScreen.SplashScreen.SetStatus(GetString("Login dell'utente in corso..."))

							' Automatic login is turned off again when the system user's
							' authorization 11698 has value Tutto, or when LDAP profiles are
							' configured and a current LDAP profile is set.
							If bTempInitLogin Then
								' Check the system authorization and set auto-login false
								If clUtente.SystemUser.Autorizzazioni(11698) IsNot Nothing AndAlso clUtente.SystemUser.Autorizzazioni(11698).Valore = enValoreAutorizzazione.Tutto Then
									bTempInitLogin = False
								End If

								' Check if LDAP user is required and set auto-login false
								If Not String.IsNullOrEmpty(clUtente.SystemUser.Configurazione("CEM41C.Utente.LDAP.Profili")) AndAlso _
								   Not String.IsNullOrEmpty(clUtenteLDAP.ConnectionMan.CurrentProfileCI) Then
									bTempInitLogin = False
								End If
							End If

							' The single user is loaded from the company's user row and logged in
							' without a form. If that fails, bTempInitLogin becomes False and the
							' interactive login below runs instead.
							If bTempInitLogin And Not drUtente Is Nothing Then
								If tempUserMan.LoadSelectedUserFromDataRow(drUtente, cTempUtente) Then
									boLoginPassed = Not (cTempUtente Is Nothing) AndAlso cTempUtente.Login()
									If bTempInitLogin Then Me.GlobalGUID("Mono") = cTempUtente.UserGUID
								End If
								bTempInitLogin = boLoginPassed
							End If

							If Not bTempInitLogin Then
								' Interactive login through UserMan's form, which fills
								' cTempUtente.
								boLoginPassed = tempUserMan.Login(cTempUtente)
							End If

						End If
					End If

					' Success needs both a passed login and a user object.
					If boLoginPassed AndAlso Not cTempUtente Is Nothing Then
						clUtente.CurrentUser = cTempUtente
						' The user's CI, or a placeholder if it has none, and the user's GUID are
						' kept in settings for the next start and for the status display.
						My.Settings.UtenteDS = CStr(clUtente.CurrentUser.Campi("CI", GetString("<sconosciuto>")))
						My.Settings.UtenteGUID = clUtente.CurrentUser.UserGUID

						' The administrator gets a different label for the authorization request
						' from the one proInit set.
						If clUtente.CurrentUser.UserGUID = Me.GlobalGUID("Admin") Then
							Me.EventMan.Constants("User.AuthorizationRequest") = GetString("Fai click qui per autorizzare comunque...")
						End If
						Me.EventMan.Generate(9610, New String() {My.Settings.UtenteDS})

						' A failed save displays the pending event but does not stop the login.
						If Not tempUserMan.SaveUserToDataBase(cTempUtente) Then
							Me.EventMan.Display()
						End If

						' The directive label defaults to the directive row's CI, or to a
						' placeholder when the company has no directive. The GUID checks further
						' down may replace it.
						If drNorma IsNot Nothing Then
							gTempDirectiveGUID = drNorma.GUID
							My.Settings.DirettivaDS = drNorma.CI
						Else
							My.Settings.DirettivaDS = GetString("<sconosciuta>")
						End If
						Me.GlobalGUID("Direttiva") = gTempDirectiveGUID

						' When company data is still to be filled in and the user answers Yes to
						' event 11690, the company window opens. Unless it was cancelled, the
						' directive GUID is taken again from GlobalGUID Direttiva.
						If boAskSocietaData Then
							Dim tempDialogResult As DialogResult = DialogResult.No
							If Me.EventMan.Generate(11690, New String() {Me.PublicName}) Then
								tempDialogResult = Me.EventMan.Display()
							End If
							If tempDialogResult = DialogResult.Yes Then
								Dim tempOpenFormEventArgs As New OpenProFormConsumerEventArgs("Societa", gTempSocietaGUID)
								If gTempSocietaGUID <> Guid.Empty Then
									FormManager.FormManager.Current(GetType(WinManager.WinManager)).Open(tempOpenFormEventArgs)
								End If
								If tempOpenFormEventArgs.FormResult <> DialogResult.Cancel Then gTempDirectiveGUID = Me.GlobalGUID("Direttiva")
							End If
						End If

						' An empty result means the directive stays as it is. Otherwise it is
						' saved to the company row as the database holds it now (the company
						' window may have saved it), and a failed save keeps the previous
						' directive.
						gTempLoginDirectiveGUID = proLoginChangeDirective(gTempDirectiveGUID)
						If gTempLoginDirectiveGUID <> Guid.Empty Then
							Try
								Using da As New cemfuDataSetTableAdapters.SocietaTableAdapter
									' Takes the first row of the freshly fetched table, replacing
									' the company row that UserMan returned.
									drSocieta = da.GetDataBySocietaGUID(drSocieta.GUID)(0)
									drSocieta.GUIDDirettiva = gTempLoginDirectiveGUID
									Me.GlobalGUID("Direttiva") = gTempLoginDirectiveGUID
									da.Update(drSocieta)
								End Using
							Catch ex As Exception
								gTempLoginDirectiveGUID = Guid.Empty
								Me.GlobalLogger.Append(ex)
							Finally
								If gTempLoginDirectiveGUID <> Guid.Empty Then gTempDirectiveGUID = gTempLoginDirectiveGUID
							End Try
						End If

						' Known directive GUIDs replace the label with fixed localised text. Both
						' language variants of a directive share one label.
						If gTempDirectiveGUID = Me.GlobalGUID("98/37/CE") Then
							My.Settings.DirettivaDS = GetString("Dir. 98/37/CE")
						ElseIf gTempDirectiveGUID = Me.GlobalGUID("2006/42/CE") Or gTempDirectiveGUID = Me.GlobalGUID("2006/42/EC") Then
							My.Settings.DirettivaDS = GetString("Dir. 2006/42/CE")
						ElseIf gTempDirectiveGUID = Me.GlobalGUID("Regolamento (UE) 2023/1230") Or gTempDirectiveGUID = Me.GlobalGUID("Regulation (EU) 2023/1230") Then
							My.Settings.DirettivaDS = GetString("Regolamento (UE) 2023/1230")
						End If

						boRetVal = True
					Else
						boRetVal = False
						' Without a passed login, an event is displayed only when UserMan recorded
						' an error; otherwise False is returned with no message.
						If tempUserMan.LastError > 0 Then Me.EventMan.Display()
					End If


				Catch ex As Exception
					boRetVal = False
					Me.EventMan.Generate(GetString("Errore fatale in fase di caricamento del programma"), ex)
					Me.EventMan.Display()
				End Try
			Else
				boRetVal = True
			End If
			Return boRetVal
		End Function

		Public Overridable Sub UserMan_ConfigurationLoaded(sender As UserMan, e As CancelEventArgs(Of clUtente))
			Try
				' Adds the configured logo to the user as 32 and 24 pixel images. Errors are only
				' logged, so a bad logo does not block login.
				Dim sTempLogo As String = e.Value.Configurazione("CEM419.Utente.Logo")

				sender.AddCampoImage(e.Value, enIconSize.Size32x32, sTempLogo)
				sender.AddCampoImage(e.Value, enIconSize.Size24x24, sTempLogo)

			Catch ex As Exception
				Me.GlobalLogger.Append(ex)
			End Try
		End Sub

		Public Function GetStringByRow(ByVal sCI As String, ByVal sTable As String) As String
			' Uses the CI itself as the default and forces the lookup even for Italian, so a
			' missing translation returns the CI.
			Return Me.GetStringByRow(sCI, sTable, sCI, True, Localisation.ToUpperInvariant())
		End Function

		Public Function GetStringByRow(ByVal sCI As String, ByVal sTable As String, sDefaultValue As String) As String
			' Not forced: under Italian localisation the default comes back without a lookup.
			Return Me.GetStringByRow(sCI, sTable, sDefaultValue, False, Localisation.ToUpperInvariant())
		End Function

		Public Function GetStringByRow(ByVal sCI As String, ByVal sTable As String, sDefaultValue As String, ByVal boForce As Boolean) As String
			Return Me.GetStringByRow(sCI, sTable, sDefaultValue, boForce, Localisation.ToUpperInvariant())
		End Function

		Public Function GetStringByRow(ByVal sCI As String, ByVal sTable As String, sDefaultValue As String, ByVal boForce As Boolean, ByVal sLocale As String) As String
			Dim sRetVal As String = sDefaultValue
			' The lookup is skipped and the default returned when the locale is IT and boForce is
			' False, or when the CI or table name is empty.
			If (sLocale <> "IT" Or boForce) And Not String.IsNullOrEmpty(sCI) And Not String.IsNullOrEmpty(sTable) Then
				' Cache keys join table, locale and CI: table Tipo, locale EN and CI Motore give
				' Tipo.EN.Motore, so entries for different languages never collide.
				Dim sCacheKey As String = String.Format("{0}.{1}.{2}", sTable, sLocale, sCI)
				' TryGetValue sets sRetVal to Nothing on a miss, which is why the default is
				' assigned again.
				If Not Me.LocaleCache.TryGetValue(sCacheKey, sRetVal) Then
					sRetVal = sDefaultValue
					Try
						Dim dt As DataTable = Me.LocalReportDataSource.Tables(sTable)
						' Single quotes in the CI are doubled to keep the DataTable filter valid;
						' the locale is inserted as it is.
						Dim sFilter As String = String.Format(" Name = '{0}' AND Locale = '{1}' ", sCI.Replace("'", "''"), sLocale)
						' When several rows match, sorting by Value in descending order decides
						' which one is first and wins.
						Dim row As DataRow() = dt.Select(sFilter, " Value DESC ")
						If row IsNot Nothing AndAlso row.Length > 0 Then
							Dim dr As DataRow = row(0)
							If Not dr.IsNull("Value") Then
								sRetVal = dr("Value").ToString()
								' Only found, non-null values are cached, so a missing translation
								' is looked up again on every call.
								Me.LocaleCache.Add(sCacheKey, sRetVal)
							End If
						End If
					Catch ex As Exception
						' A missing table, for instance when the report dataset is empty, throws
						' here; the exception is logged and the default is returned.
						Me.GlobalLogger.Append(ex)
						' No value ... return default value
					End Try
				End If
			End If
			Return sRetVal
		End Function

#End Region

#Region "Private procedure"

		Protected Overridable Function proInit() As Boolean
			Dim boRetVal As Boolean = False
			' The icon manager is installed first because the splash screen image comes from it.
			Dim cIconMan As New Icons.clIconManager
			absIconManager.Current = cIconMan
			Try
				System.Windows.Forms.Application.DoEvents()

				Me.GlobalLogger.WatchStart(Me.ProductInternalCode, "Procedure proInit started.")

				' Set the localisation of the current app
				If String.IsNullOrEmpty(Localisation) Then
					If My.Application.UICulture.TwoLetterISOLanguageName.ToLowerInvariant() = "it" Then
						Localisation = "it"
					Else
						Localisation = "en"
					End If
				End If

				If Not String.IsNullOrEmpty(Localisation) Then
					Try
						My.Application.ChangeUICulture(Localisation)
					Catch ex As Exception
						Localisation = String.Empty
						Me.GlobalLogger.Append(ex)
					End Try
				End If
				Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "Current localisation set to: '{0}'", Localisation)

				' The locale dataset is loaded after the culture change so it matches the chosen
				' language.
				Me.LocaleDataSet = GetResource(Of DataSet)("LocalDataSet")

				If Me.ShowSplashScreen Then SplashScreen.SplashScreen.ShowSplashScreen(cIconMan.GetSingleSplashScreen()) : System.Windows.Forms.Application.DoEvents()
				If Me.ShowSplashScreen Then SplashScreen.SplashScreen.SetStatus(GetString("Inizializzazione dell'applicazione..."))

				Me.EventMan.Constants("User.AuthorizationRequest") = GetString("Richiedi autorizzazione da un altro utente...")
				Me.GlobalObject("HelpPage.frmConnect") = "cem4_Installazione_Collegamento.htm"
				Me.GlobalObject("HelpPage.frmConnectAva") = "cem4_Installazione_Collegamento.htm"
				Me.GlobalObject("HelpPage.frmConnectLDAP") = "cem4_Rapida_Utenti_Multiutenza_LDAP.htm"
				Me.GlobalObject("HelpPage.frmRegistra") = "cem4_Installazione_Attiva.htm"
				Me.GlobalObject("HelpPage.frmRevocaLicenza") = "cem4_Installazione_Attiva.htm"
				Me.GlobalObject("HelpPage.frmScegliLicenza") = "cem4_Installazione_Attiva.htm"
				Me.GlobalObject("HelpPage.frmTipoReport") = "cem4_Admin_Report.htm"
				Me.GlobalObject("HelpPage.frmProxySettings") = "cem4_Admin_Proxy.htm"
				Me.GlobalObject("HelpPage.frmUpdateProgress") = "cem4_Installazione_Autoupdate.htm"
				' These directive GUIDs are what Login and proLoginChangeDirective compare the
				' company's directive against, so they must be registered before Login runs.
				Me.GlobalGUID("98/37/CE") = New Guid("d2b152f0-f6e7-44db-ac36-d1d35eb460cc")
				Me.GlobalGUID("2006/42/CE") = New Guid("e4dec147-5484-4515-8c5a-f87bd4d7ea0d")
				Me.GlobalGUID("2006/42/EC") = New Guid("68e00512-d3bb-457c-8f78-44461c2a1fd9")
				Me.GlobalGUID("Regolamento (UE) 2023/1230") = New Guid("77bbe233-8712-4df3-a6c3-51dcc13f7584")
				Me.GlobalGUID("Regulation (EU) 2023/1230") = New Guid("667bfa31-48fb-4840-be94-d14c49b4b961")

				' Browser details are gathered on a separate STA thread carrying the application's
				' cultures. proInit does not wait for this thread, so the EventMan values it sets
				' may arrive after later steps have started.
				Dim thAsyncInit As New Threading.Thread(AddressOf proAsyncInit)
				thAsyncInit.Name = "thAsyncInit"
				thAsyncInit.CurrentCulture = My.Application.Culture
				thAsyncInit.CurrentUICulture = My.Application.UICulture
				thAsyncInit.SetApartmentState(Threading.ApartmentState.STA)
				thAsyncInit.Start()

				' When themes are enabled, a fixed theme is loaded here. The user's own theme may
				' replace it later, during login.
				If Me.ThemeMan.Enabled Then
					Dim sForcedThemeName As String = "Jallavik Windows 8 Metro Explorer"
					Me.ThemeMan.LoadTheme(sForcedThemeName)
					Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "Current theme set to: '{0}'", sForcedThemeName)
				End If

				' The authorization library file name comes from GetString, so it can differ by
				' language. A missing file throws and fails proInit through the outer Catch.
				Dim sTempAuthorizationFileName As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Resources", GetString("Authorizations.aut"))
				Using fsSystemLibrary As New IO.FileStream(sTempAuthorizationFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
					boRetVal = clUtente.SystemUser.LoadLibreriaAutorizzazioni(fsSystemLibrary)
					fsSystemLibrary.Close()
				End Using
				' A library that does not load (event 9603) fails proInit.
				If Not boRetVal Then Me.EventMan.Display() : Return False
				Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "Authorization library loaded from file: '{0}'", sTempAuthorizationFileName)

				' System user authorizations come from the file at SystemUserPath when it exists.
				' Otherwise, or on any read error, defaults are applied and startup continues.
				Try
					Dim sTempSystemUserFileName As String = clUtente.SystemUserPath()
					If IO.File.Exists(sTempSystemUserFileName) Then
						Using fs As New IO.FileStream(sTempSystemUserFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
							clUtente.SystemUser.LoadAutorizzazioni(fs)
							fs.Close()
						End Using
						Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "System users authorizations loaded from file: '{0}'", sTempSystemUserFileName)
					Else
						clUtente.SystemUser.SetAuthorizationDefault()
					End If
				Catch ex As Exception
					clUtente.SystemUser.SetAuthorizationDefault()
					Me.GlobalLogger.Append(Me.ProductInternalCode, ex)
				End Try

				' Reached only after the authorization library has loaded.
				boRetVal = True

			Catch ex As Exception
				boRetVal = False
				Me.EventMan.Generate(GetString("Errore fatale in fase di caricamento del programma"), ex)
				Me.EventMan.Display()
			Finally
				Me.GlobalLogger.WatchStop(Me.ProductInternalCode, "Procedure proInit ended.")
			End Try

			Return boRetVal
		End Function

		Protected Overridable Sub proAsyncInit()
			' Builds a hidden form hosting a browser control only to read its product name,
			' product version and engine version into EventMan. Errors are only logged.
			Try
				Me.GlobalLogger.WatchStart(Me.ProductInternalCode, "Procedure proAsyncInit started.")
				Using frmTemp As New System.Windows.Forms.Form
					Dim wbTemp As New WebBrowserStandIn.WebBrowser
					frmTemp.Controls.Add(wbTemp)
					wbTemp.CreateControl()
					Me.EventMan.NETProductName = wbTemp.ProductName
					Me.EventMan.NETProductVersion = wbTemp.ProductVersion
					Me.EventMan.IEVersion = wbTemp.Version
					frmTemp.Close()
				End Using
			Catch ex As Exception
				Me.GlobalLogger.Append(ex)
			Finally
				Me.GlobalLogger.WatchStop(Me.ProductInternalCode, "Procedure proAsyncInit ended.")
			End Try
		End Sub

		Protected Overridable Function proConnect() As Boolean
			Dim boConnecting As Boolean = False, boRetVal As Boolean = False

			Try
				If Me.ShowSplashScreen Then SplashScreen.SplashScreen.SetStatus(GetString("Collegamento al database..."))
				Me.GlobalLogger.WatchStart(Me.ProductInternalCode, "Procedure proConnect started.")

				' The database type and default name are set before LoadFromRegistry so that the
				' defaults and tests below work against cemfu over the SQL client.
				Me.EventMan.RegisterEventDumperExtensionType(GetType(clEmbeddedSQLInstallEventDumperExtension))
				Me.ConnectionMan.DatabaseType = enDBMSTypes.SQLClient
				Me.ConnectionMan.DefaultDatabaseName = "cemfu"

				' With no stored connection, defaults are chosen, and boConnecting records that
				' the connection finally used must be saved to the registry.
				If Not Me.ConnectionMan.LoadFromRegistry() Then

					Me.ConnectionMan.DatabaseType = enDBMSTypes.SQLClient
					Me.GlobalLogger.AppendLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Warning, "Cannot read database connection string from Windows registry")

					' Without the default database file, the default remote connection is used.
					If Not Me.ConnectionMan.CheckDatabaseFile() Then
						Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Warning, "Default database file '{0}' not found!", Me.ConnectionMan.DefaultDatabaseName)
						Me.ConnectionMan.MyConnection.ConnectionString = Me.ConnectionMan.DefaultRemoteConnection.ConnectionString

					Else
						Dim boDefaultLocalDBConnectionStringFound As Boolean = False
						' On Windows versions with a major number above 5, the LocalDB connections
						' are tested in the order the dictionary yields them. The first one that
						' connects sets both the database type and the connection string.
						If System.Environment.OSVersion.Version.Major > 5 Then

							Dim diTemp As New Dictionary(Of enDBMSTypes, System.Data.Common.DbConnectionStringBuilder) From {
								{enDBMSTypes.SQLClientLocalDB2014, Me.ConnectionMan.DefaultLocalDB2014Connection},
								{enDBMSTypes.SQLClientLocalDB2012, Me.ConnectionMan.DefaultLocalDB2012Connection}
							}

							For Each diKeyValuePair As KeyValuePair(Of enDBMSTypes, System.Data.Common.DbConnectionStringBuilder) In diTemp
								Dim LocalDBConnection As System.Data.Common.DbConnectionStringBuilder = diKeyValuePair.Value
								If LocalDBConnection IsNot Nothing Then
									If Me.ConnectionMan.TestConnection(LocalDBConnection, True) Then
										Me.ConnectionMan.DatabaseType = diKeyValuePair.Key
										Me.ConnectionMan.MyConnection.ConnectionString = LocalDBConnection.ConnectionString
										boDefaultLocalDBConnectionStringFound = True
										Exit For
									Else
										Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Warning, "Default {0} connection string not working: '{1}'", diKeyValuePair.Key.ToString, priHideConnectionPassword(LocalDBConnection.ConnectionString))
									End If
								End If
							Next

						End If
						' If no LocalDB connection worked, or the system is older, the plain local
						' SQL client connection is used.
						If Not boDefaultLocalDBConnectionStringFound Then
							Me.ConnectionMan.DatabaseType = enDBMSTypes.SQLClient
							Me.ConnectionMan.MyConnection.ConnectionString = Me.ConnectionMan.DefaultLocalConnection.ConnectionString
						End If

					End If

					boConnecting = True
				End If

				' The connection in use is tested whether it came from the registry or from the
				' defaults. A failure logs it with the password masked and opens the connection
				' window.
				If Not Me.ConnectionMan.TestConnection(Me.ConnectionMan.MyConnection, True) Then
					If Me.ConnectionMan.MyConnection IsNot Nothing Then
						Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Warning, "Current connection string not working: '{0}'", priHideConnectionPassword(Me.ConnectionMan.MyConnection.ConnectionString))
					End If
					' OK from the window counts as connected and saves the choice. Any other
					' answer makes proConnect return False, although the steps below still run.
					If Me.ConnectionMan.LoadFromWindow(frmConnect.GetDelegateFactory()) = DialogResult.OK Then
						boRetVal = True
						boConnecting = True
					Else
						boRetVal = False
						boConnecting = False
					End If
				Else
					Me.GlobalLogger.AppendLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "Connected to database")
					boRetVal = True
				End If

				' A connection read from the registry that works is not written back.
				If boConnecting Then
					Me.ConnectionMan.SaveToRegistry()
				End If

				Dim sTempConnectionString As String = String.Empty
				sTempConnectionString = String.Concat(GetString("Connesso a"), " ", Me.ConnectionMan.DefaultDatabaseName)
				My.Settings.DatabaseDS = sTempConnectionString

				' A DB logger saver created from the command line before any connection existed
				' gets ConnectionMan now, is saved, and is switched to saver mode 18.
				If Me.GlobalLoggerSaver IsNot Nothing AndAlso TypeOf (Me.GlobalLoggerSaver) Is clGlobalLoggerSaverExtended Then
					Dim cSaverExtended As clGlobalLoggerSaverExtended = DirectCast(Me.GlobalLoggerSaver, clGlobalLoggerSaverExtended)
					If cSaverExtended.ConnectionMan Is Nothing Then
						cSaverExtended.ConnectionMan = Me.ConnectionMan
						cSaverExtended.Save()
						cSaverExtended.SaverMode = CType(18, enGlobalLoggerSaverMode)
					End If
				End If

			Catch ex As Exception
				boRetVal = False
				Me.EventMan.Generate(GetString("Errore fatale in fase di caricamento del programma"), ex)
				Me.EventMan.Display()
			Finally
				Me.GlobalLogger.WatchStop(Me.ProductInternalCode, "Procedure proConnect ended.")
			End Try
			Return boRetVal
		End Function

		Protected Overridable Function proInitGlobalConfig() As Boolean
			Dim boRetVal As Boolean = True
			' Runs only when framework users are enabled; otherwise returns True without reading
			' anything.
			If Me.EventMan.UseFrameworkUsers Then
				Try
					If Me.ShowSplashScreen Then SplashScreen.SplashScreen.SetStatus(GetString("Caricamento impostazioni globali..."))
					Me.GlobalLogger.WatchStart(Me.ProductInternalCode, "Procedure proInitGlobalConfig started.")
					Dim dsglobal As New cemfuDataSet
					Dim diLoadTables As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = New Global.Jallavik.DataObjects.Library.DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath).Create(Of DataSet)("UtenteConfigurazione")
					Dim iTempConfigRowCount As Integer = 0
					' Loads the configuration rows tagged GLOBAL into a fresh dataset, clearing
					' the table first. Only rows with no owning user are imported into the system
					' user.
					Using cCommand As New Global.Jallavik.DataObjects.Library.DataObjectCommand("FillGlobal", Guid.NewGuid(), {"UtenteConfigurazione", "Statistiche"})
						cCommand.KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Item
						cCommand.LoadParameters("UtenteConfigurazione").Configuration("Global") = "GLOBAL"
						cCommand.LoadParameters("UtenteConfigurazione").ClearBeforeFill = True
						diLoadTables.Fill(dsglobal, cCommand)
					End Using
					If dsglobal.UtenteConfigurazione.Rows.Count <> 0 Then
						iTempConfigRowCount = clUtente.SystemUser.ImportaConfigurazione(dsglobal.UtenteConfigurazione.Select(" GUIDP_Utente IS NULL ", String.Empty))
						Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "Imported {0} configuration row(s) for system user", iTempConfigRowCount)
					End If

					' Nothing below runs when no row was imported, so an empty configuration table
					' leaves the logger, LDAP, file sharing and public name untouched.
					If iTempConfigRowCount > 0 Then

						Dim sTempCEM470DumpToDatabase As String = clUtente.SystemUser.Configurazione("CEM470.GlobalLogger.Config")
						If Not String.IsNullOrEmpty(sTempCEM470DumpToDatabase) Then
							Me.GlobalLogger.Settings.LoadFromJSON(sTempCEM470DumpToDatabase)
							' The connection is open by now, so a DB saver created here receives
							' ConnectionMan directly.
							boRetVal = priInitGlobalLoggerSaver(Me.GlobalLogger, True)
						Else
							boRetVal = True
						End If

						Dim sLDAPProfili As String = clUtente.SystemUser.Configurazione("CEM41C.Utente.LDAP.Profili")
						If Not String.IsNullOrEmpty(sLDAPProfili) Then
							boRetVal = clUtenteLDAP.ConnectionMan.LoadProfiles(Guid.Empty, sLDAPProfili)
						Else
							boRetVal = True
						End If

						Dim sSetClientConfiguration As String = clUtente.SystemUser.Configurazione("CEM441.fraBLOB.Files.Sharing")
						' File-sharing profiles load only when the LDAP step left boRetVal True.
						' That step's result, or True when it is skipped, is what the method
						' returns.
						If Not String.IsNullOrEmpty(sSetClientConfiguration) And boRetVal Then
							boRetVal = clFileSharingConnectionManager.LoadProfiles(Guid.Empty, sSetClientConfiguration)
						Else
							boRetVal = True
						End If

						Dim sPublicName As String = clUtente.SystemUser.Configurazione("CEM463.BaseApp.Current.PublicName")
						' Setting PublicName also resets the cached window title.
						If Not String.IsNullOrEmpty(sPublicName) Then Me.PublicName = sPublicName

					End If

				Catch ex As Exception
					boRetVal = False
					Me.EventMan.Generate(GetString("Eccezione in fase di caricamento delle impostazioni globali"), ex)
					Me.EventMan.Display()
				Finally
					Me.GlobalLogger.WatchStop(Me.ProductInternalCode, "Procedure proInitGlobalConfig ended.")
				End Try
			End If
			Return boRetVal
		End Function

		Protected Overridable Function proActivation() As Boolean
			' Beta builds skip activation entirely and return True.
			If Not Me.PublicBeta Then
				Dim boActivation As Boolean = False
				Try
					Me.GlobalLogger.WatchStart(Me.ProductInternalCode, "Procedure proActivation started.")

					Dim sTempServiceBlockedReason As String = clUtente.SystemUser.Configurazione("CEM463.Updater.ServiceBlockedReason").Trim()

					' The activation object is kept as TasteSpicy for the window loop, which uses
					' it as a message filter or to check for updates.
					Dim cSpicy As ISpicyGUI = New clNdujaGUI
					Me.TasteSpicy = cSpicy
					Dim sTempNdujaVersion As String = cSpicy.GetLicenseValue(Of String)(enNdujaValueType.CodiceNdujaDiVersione, String.Empty)

					If Me.ShowSplashScreen Then SplashScreen.SplashScreen.SetStatus(GetStringFormat("Verifica attivazione NDJ {0}...", sTempNdujaVersion))

					' Updater settings are copied from the system configuration only when they are
					' non-empty. UserId must also be numeric.
					If Not String.IsNullOrEmpty(sTempServiceBlockedReason) Then cSpicy.Configuration("AutoUpdateServiceBlockedReason") = sTempServiceBlockedReason

					Dim sTempCEM4261100UpdaterEndpointAddress As String = clUtente.SystemUser.Configurazione("CEM4261100.Updater.EndpointAddress")
					Dim sTempCEM4261100UpdaterSystemConfig As String = clUtente.SystemUser.Configurazione("CEM4261100.Updater.System.Config").Trim()
					Dim sTempCEM4261100UpdaterAccessToken As String = clUtente.SystemUser.Configurazione("CEM4261100.Updater.AccessToken")
					Dim sTempCEM4261100UpdaterUserId As String = clUtente.SystemUser.Configurazione("CEM4261100.Updater.UserId")
					Dim sTempCEM470UpdaterOperationMode As String = clUtente.SystemUser.Configurazione("CEM470.Updater.System.OperationMode").Trim()
					If Not String.IsNullOrEmpty(sTempCEM4261100UpdaterEndpointAddress) Then cSpicy.Configuration("EndpointAddress") = sTempCEM4261100UpdaterEndpointAddress
					If Not String.IsNullOrEmpty(sTempCEM4261100UpdaterSystemConfig) Then cSpicy.Configuration("DemoStartTimeStamp") = sTempCEM4261100UpdaterSystemConfig
					If Not String.IsNullOrEmpty(sTempCEM4261100UpdaterAccessToken) Then cSpicy.Configuration("AccessToken") = sTempCEM4261100UpdaterAccessToken
					If Not String.IsNullOrEmpty(sTempCEM4261100UpdaterUserId) AndAlso IsNumeric(sTempCEM4261100UpdaterUserId) Then cSpicy.Configuration("UserId") = sTempCEM4261100UpdaterUserId
					If Not String.IsNullOrEmpty(sTempCEM470UpdaterOperationMode) Then cSpicy.Configuration("OperationMode") = sTempCEM470UpdaterOperationMode

					' Localised links, texts and logos handed to the activation user interface.
					cSpicy.Resource("Link.1") = GetString("Link.1")
					cSpicy.Resource("Link.2") = GetString("Link.2")
					cSpicy.Resource("Link.3") = GetString("Link.3")
					cSpicy.Resource("Link.4") = GetString("Link.4")
					cSpicy.Resource("StyleSheetNduja") = GetString("nduja")
					cSpicy.Resource("WelcomeText") = GetString("ndujaWelcome")
					cSpicy.Resource("RenewInText") = GetString("ndujaRenewIn")
					cSpicy.Resource("RenewOutText") = GetString("ndujaRenewOut")
					cSpicy.Resource("GraceText") = GetString("ndujaGrace")
					cSpicy.Resource("RebuyText") = GetString("ndujaRebuy")
					cSpicy.Resource("logo256") = "<html><head><link rel=""Stylesheet"" href=""StyleSheetNduja"" /></head><body><p align=""center""><img src=""Logo256"" /></p></body></html>"
					cSpicy.Resource("logo32") = Core.Resources.Resources.CEM4v4s32

					boActivation = cSpicy.CheckActivation()

					' After the check, the demo start timestamp is written back under the same key
					' the DemoStartTimeStamp setting was read from, if it differs.
					Me.priActivationSaveDemoTimeOnDatabaseIfNeeded("CEM4261100.Updater.System.Config")

				Catch ex As Exception
					boActivation = False
					Me.GlobalLogger.Append(ex)
				Finally
					' The activation dump extension is registered even when activation failed or
					' threw.
					Me.EventMan.RegisterEventDumperExtensionType(GetType(clBaseNdujaGUIEventDumperExtension))
					Me.GlobalLogger.WatchStop(Me.ProductInternalCode, "Procedure proActivation ended.")
				End Try
				Return boActivation
			Else
				Return True
			End If
		End Function

		Protected Sub proLoginReadOnlyMode()
			' Installs a built-in guest user, with the same GUID that Login registers as Guest,
			' default authorizations and three set explicitly. It silences EventMan and marks the
			' application read-only. Any exception leaves ReadOnlyMode False, which makes
			' RunUpdates return False.
			Try
				Dim cTempUtente As New clUtente
				Me.EventMan.SilentMode = True
				cTempUtente.UserGUID = New Guid("00000000-0000-0000-0000-000000000090")
				cTempUtente.Ruolo = enRuoliUtente.Ospite
				cTempUtente.Campi("PasswordNULL") = "NULL"
				cTempUtente.Campi("Password") = Nothing
				cTempUtente.Campi("SYS") = "1"
				cTempUtente.Campi("CI") = GetString("Sola lettura")
				cTempUtente.SetAuthorizationDefault()
				cTempUtente.GetAuthorization(145).Valore = enValoreAutorizzazione.FX
				cTempUtente.GetAuthorization(9617).Valore = enValoreAutorizzazione.Tutto
				cTempUtente.GetAuthorization(9654).Valore = enValoreAutorizzazione.Tutto
				cTempUtente.IsSync = True
				cTempUtente.Login()
				cTempUtente.CanAskElevation = False
				clUtente.CurrentUser = cTempUtente
				My.Settings.UtenteDS = GetString("Sola lettura")
				My.Settings.UtenteGUID = cTempUtente.UserGUID
				My.Settings.DirettivaDS = String.Empty
				Me.ReadOnlyMode = True
			Catch ex As Exception
				Me.ReadOnlyMode = False
			End Try
		End Sub

		Protected Overridable Sub UserMan_ConfigurationLoadedOnApplicationLaunch(sender As UserMan, e As CancelEventArgs(Of clUtente))

			Dim boRecoverEventManFromDatabase As Boolean = True

			Try
				' Per-user logger settings are applied here. priInitGlobalLoggerSaver keeps any
				' saver that already exists, so a saver is created here only when none was made
				' earlier.
				Dim sTempCEM470DumpToDatabase As String = e.Value.Configurazione("CEM470.GlobalLogger.Config")
				If Not String.IsNullOrEmpty(sTempCEM470DumpToDatabase) Then
					Me.GlobalLogger.Settings.LoadFromJSON(sTempCEM470DumpToDatabase)
					boRecoverEventManFromDatabase = priInitGlobalLoggerSaver(Me.GlobalLogger, True)
				Else
					boRecoverEventManFromDatabase = True
				End If

				' When themes are enabled, a custom theme library is imported first, then the
				' user's theme is loaded unless it is already the one stored in settings.
				If Me.ThemeMan.Enabled Then
					Dim sTempCEM447ThemeManagerCustomTable As String = e.Value.Configurazione("CEM447.ThemeManager.Custom.Table")
					If Not String.IsNullOrEmpty(sTempCEM447ThemeManagerCustomTable) Then
						Me.ThemeMan.ImportLibraryFromXML(sTempCEM447ThemeManagerCustomTable)
					End If

					Dim sTempCEM447ThemeManagerCustomTheme As String = e.Value.Configurazione("CEM447.ThemeManager.Custom.Theme")
					Dim sTempThemeInSettings As String = Me.ThemeMan.ThemeInSettings
					If Not String.IsNullOrEmpty(sTempCEM447ThemeManagerCustomTheme) AndAlso sTempCEM447ThemeManagerCustomTheme <> sTempThemeInSettings Then
						Me.ThemeMan.LoadTheme(sTempCEM447ThemeManagerCustomTheme)
					End If
				End If

				' Set client-side configuration
				Dim sSetClientConfiguration As String = e.Value.Configurazione("CEM441.fraBLOB.Files.Sharing")
				' This user's file-sharing profiles load only when the logger step succeeded.
				If Not String.IsNullOrEmpty(sSetClientConfiguration) And boRecoverEventManFromDatabase Then
					boRecoverEventManFromDatabase = clFileSharingConnectionManager.LoadProfiles(e.Value.UserGUID, sSetClientConfiguration)
				Else
					boRecoverEventManFromDatabase = True
				End If

				Dim sPublicName As String = e.Value.Configurazione("CEM463.BaseApp.Current.PublicName")
				If Not String.IsNullOrEmpty(sPublicName) Then Me.PublicName = sPublicName

				' Every DEBUG command-line value except DEFAULT becomes one line of the
				' debug-features setting, so the values A and B give two lines.
				Dim sTempDEBUG As String() = Me.CommandLineArgument("DEBUG")

				If sTempDEBUG IsNot Nothing AndAlso sTempDEBUG.Length > 0 Then

					Dim stDebug As New System.Text.StringBuilder(1024)

					For Each sEntry As String In sTempDEBUG
						If sEntry <> "DEFAULT" Then
							stDebug.AppendLine(sEntry)
						End If
					Next

					e.Value.Configurazione("CEM475.System.Debug.Features") = stDebug.ToString()

				End If

				' Load Scheduler
				Dim sTempScheduleFilter As String = String.Format(" GUIDP_User IS NULL OR GUIDP_User = '{0}' OR Computer = '{1}' ", e.Value.UserGUID, My.Computer.Name.Replace("'", "''"))
				Me.Scheduler.CurrentScope = enTaskScope.FIT
				Dim iTemp As Integer = Me.Scheduler.Load(sTempScheduleFilter)
				' A negative count means the tasks could not be loaded.
				If iTemp >= 0 Then
					Me.GlobalLogger.AppendFormatLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "Loaded {0} tasks for this session", iTemp.ToString())
				Else
					Me.GlobalLogger.AppendLine(Me.ProductInternalCode, enGlobalLoggerSeverity.Info, "Error when loading tasks for this session")
				End If

				' Logo images are added after the scheduler has loaded, and OnApplicationLaunch is
				' raised only after every step above.
				Me.UserMan_ConfigurationLoaded(sender, e)

				' Generate the 'Application Launch' Event
				Me.Scheduler.OnApplicationLaunch()

			Catch ex As Exception
				Me.GlobalLogger.Append(ex)
			End Try
		End Sub

		Protected Overridable Function proLoginChangeDirective(ByVal gDirettivaGUID As Guid) As Guid
			' Returns the directive GUID the company should switch to, or Guid.Empty for no
			' change. An empty Localisation counts as Italian.
			Dim gTempLoginDirectiveGUID As Guid = Guid.Empty
			Dim sTempLocalisation As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant())
			' After the cutoff date, a company still on 98/37/CE is told to switch. Only an Amministratore
			' can accept, and the new directive matches the language.
			If gDirettivaGUID = Me.GlobalGUID("98/37/CE") AndAlso Now >= #12/29/2009# Then
				If clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore Then
					If Me.EventMan.Generate(11691, New String() {GetString("29 dicembre 2009"), GetString("2006/42/CE")}) Then
						If Me.EventMan.Display() = enMsgBoxResult.Yes Then
							If sTempLocalisation = "it" Then
								gTempLoginDirectiveGUID = Me.GlobalGUID("2006/42/CE")
							Else
								gTempLoginDirectiveGUID = Me.GlobalGUID("2006/42/EC")
							End If
						End If
					End If
				Else
					If Me.EventMan.Generate(11692, New String() {GetString("29 dicembre 2009"), GetString("2006/42/CE")}) Then
						Me.EventMan.Display()
					End If
				End If
			Else
				' Otherwise the directive is switched to the language variant that matches the
				' localisation. In Italian, the EC and English-regulation GUIDs become their
				' Italian twins; in other languages, the Italian ones become English. Event 11693
				' or 11694 tells the user. For example, locale "en" with the 2006/42/CE GUID
				' returns the 2006/42/EC GUID.
				Dim iTempEventNumber As Integer = 0
				Dim sTempEventDisplayMessage As String = String.Empty
				If sTempLocalisation = "it" Then
					Select Case gDirettivaGUID
						Case Me.GlobalGUID("2006/42/EC")
							gTempLoginDirectiveGUID = Me.GlobalGUID("2006/42/CE")
							sTempEventDisplayMessage = GetString("2006/42/CE")
							iTempEventNumber = 11693
						Case Me.GlobalGUID("Regulation (EU) 2023/1230")
							gTempLoginDirectiveGUID = Me.GlobalGUID("Regolamento (UE) 2023/1230")
							sTempEventDisplayMessage = GetString("Regolamento (UE) 2023/1230")
							iTempEventNumber = 11694
					End Select
				Else
					Select Case gDirettivaGUID
						Case Me.GlobalGUID("2006/42/CE")
							gTempLoginDirectiveGUID = Me.GlobalGUID("2006/42/EC")
							sTempEventDisplayMessage = GetString("2006/42/CE")
							iTempEventNumber = 11693
						Case Me.GlobalGUID("Regolamento (UE) 2023/1230")
							gTempLoginDirectiveGUID = Me.GlobalGUID("Regulation (EU) 2023/1230")
							sTempEventDisplayMessage = GetString("Regolamento (UE) 2023/1230")
							iTempEventNumber = 11694
					End Select
				End If
				' Any other directive leaves both values unset, and nothing is shown.
				If gTempLoginDirectiveGUID <> Guid.Empty And iTempEventNumber <> 0 Then
					If Me.EventMan.Generate(iTempEventNumber, New String() {sTempEventDisplayMessage}) Then Me.EventMan.Display()
				End If
			End If
			Return gTempLoginDirectiveGUID
		End Function

#End Region

#Region "Private properties"

#Region "Cache Environment"

		''' <summary>
		''' Backing field for LocaleCache.
		''' </summary>
		Private dicLocaleCache As Dictionary(Of String, String) = Nothing

		''' <summary>
		''' Created on first use with room for 100 entries. It is never cleared in this class, but
		''' keys include the locale, so a language change does not return text cached for another
		''' language.
		''' </summary>
		Protected Overridable ReadOnly Property LocaleCache As Dictionary(Of String, String)
			Get
				If dicLocaleCache Is Nothing Then
					dicLocaleCache = New Dictionary(Of String, String)(100)
				End If
				Return dicLocaleCache
			End Get
		End Property

#End Region

#End Region

#Region "Private procedure (New nduja interface)"

		Private Function priActivationSaveDemoTimeOnDatabaseIfNeeded(ByVal sKey As String) As Boolean
			Dim boRetVal As Boolean = False
			Try
				' Acts only on a demo installation with days left whose activation object is a
				' clNdujaGUI.
				If Me.TasteSpicy.IsDemo And Me.TasteSpicy.LeftDays(CType(1, enNdujaIntervalType)) > 0 AndAlso TypeOf (Me.TasteSpicy) Is clNdujaGUI Then
					Dim cTempNduja As clNdujaGUI = DirectCast(Me.TasteSpicy, clNdujaGUI)

					Dim sDBDemoStartTime As String = clUtente.SystemUser.Configurazione(sKey).Trim()

					' An empty stored value stays empty. Only a stored value that differs from the
					' current encoded timestamp is replaced, first in memory and then in the
					' database through the SetDemoDate command, whose return value becomes the
					' result.
					If Not String.IsNullOrEmpty(sDBDemoStartTime) Then
						Dim sEncodedDemoStartTime As String = cTempNduja.Nduja.EncodeDemoStartTimeStamp()
						If (sEncodedDemoStartTime <> sDBDemoStartTime) Then
							clUtente.SystemUser.Configurazione(sKey) = sEncodedDemoStartTime

							Dim dsTemp As New cemfuDataSet
							Dim diTempUpdateTable As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = CType(New Global.Jallavik.DataObjects.Library.DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath).Create("UtenteConfigurazione"), Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
							Dim cTempUpdateCommand As New Global.Jallavik.DataObjects.Library.DataObjectCommand("SetDemoDate", sKey, {"UtenteConfigurazione"})
							diTempUpdateTable.Execute(dsTemp, cTempUpdateCommand)
							boRetVal = CBool(cTempUpdateCommand.ReturnValue)
						End If
					End If
				End If
			Catch ex As Exception
				boRetVal = False
				Me.GlobalLogger.Append(ex)
			End Try
			Return boRetVal
		End Function

#End Region

#Region "Private methods"

		Private Function priInitGlobalLoggerSaver(ByVal Logger As clGlobalLogger, boSetConnectionString As Boolean) As Boolean
			Dim boRetVal As Boolean = False
			Try
				' Only the first call that finds a usable destination creates a saver. Later calls
				' return True without reading the settings.
				If Me.GlobalLoggerSaver Is Nothing Then

					Dim sDestination As String = If(Logger.Settings.Field("SaverDestination"), String.Empty).ToString()

					' FILE gives a file saver. DB gives the extended saver, with ConnectionMan
					' only when boSetConnectionString is True, because at command-line time no
					' connection exists yet. Any other destination creates nothing and the result
					' is False.
					If sDestination = "FILE" Then

						cGlobalLoggerSaver = New clGlobalLoggerSaver(Logger)

					ElseIf sDestination = "DB" Then

						If boSetConnectionString Then
							cGlobalLoggerSaver = New clGlobalLoggerSaverExtended(Logger, Me.ConnectionMan)
						Else
							cGlobalLoggerSaver = New clGlobalLoggerSaverExtended(Logger)
						End If

					End If

					If Me.GlobalLoggerSaver IsNot Nothing Then
						' The logger's minimal severity is lowered to the saver's when the saver's
						' is lower; it is never raised here.
						If Me.GlobalLoggerSaver.MinimalSeverity < Logger.MinimalSeverity Then
							Logger.MinimalSeverity = Me.GlobalLoggerSaver.MinimalSeverity
						End If
						boRetVal = True
					End If

				Else
					boRetVal = True
				End If
			Catch ex As Exception
				boRetVal = False
				Me.GlobalLogger.Append(ex)
			End Try
			Return boRetVal
		End Function

		Private Shared Function priHideConnectionPassword(ByVal sConnectionString As String) As String
			' Masks the Password and Pwd values before a connection string is logged; the builder
			' matches keys ignoring case. A string that cannot be parsed yields an empty result.
			Try
				Dim cBuilder As New System.Data.Common.DbConnectionStringBuilder With {.ConnectionString = sConnectionString}
				For Each sKey As String In {"Password", "Pwd"}
					If cBuilder.ContainsKey(sKey) Then cBuilder(sKey) = "*****"
				Next
				Return cBuilder.ConnectionString
			Catch ex As Exception
				Return String.Empty
			End Try
		End Function

#End Region

	End Class

End Namespace
