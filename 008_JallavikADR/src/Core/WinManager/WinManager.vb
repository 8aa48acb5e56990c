' Runs three entity operations over database connections and controls how document and property
' windows open. Migrate moves entities between a source and a destination connection, and Copy
' copies entities, optionally under a new parent. Each of them runs its worker on a background
' thread that the progress form starts from its StartingAsyncOperation event. Abort requests ask
' the user and set the migrator's NeedCancel flag, and LastPop reports the outcome through the
' event manager. Cut moves one entity under a new parent in a single synchronous save. OpenDOC
' sends new documents through a property window first, and OpenPRO chains several property
' windows.
#Region " Imports "

Imports System.ComponentModel
Imports System.Threading

Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data.Entities
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.App
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Utilities

Imports System.IO
Imports System.Data.Entity

Imports Jallavik.ADR.Core.UI

#End Region ' Imports

#Region " Class WinManager "

Namespace Core.WinManager
Public Class WinManager
    Inherits Jallavik.Framework.UI.FormManager.FormManager

#Region " Properties "

	''' <summary>
	''' Backing field for ExecuteDelegate; while it is Nothing, the configuration dialog gets only
	''' the built-in handler.
	''' </summary>
	Private deleExecuteDelegate As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = Nothing

	''' <summary>
	''' Extra handler for the configuration dialog's ExecuteUICommand. It is attached after the
	''' built-in archive-type handler. Anyone can set it, but only derived classes can read it.
	''' </summary>
	Public Overridable Property ExecuteDelegate As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)
		Protected Get
			Return deleExecuteDelegate
		End Get
		Set(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			deleExecuteDelegate = value
		End Set
	End Property

#End Region ' Properties

#Region " Methods "

		''' <summary>
		''' Passes no connections, so the full overload always opens the configuration dialog to
		''' choose them.
		''' </summary>
		Public Overridable Function Migrate(frmParent As System.Windows.Forms.Form) As Boolean

			Return Migrate(frmParent, Nothing, Nothing, Nothing, String.Empty)

		End Function


		''' <summary>
		''' If either connection is Nothing, the dialog still opens, prefilled with whichever
		''' connection was given.
		''' </summary>
		Public Overridable Function Migrate(frmParent As System.Windows.Forms.Form, _
			cnnSourceConnection As clConnectionManager, cnnDestinationConnection As clConnectionManager) As Boolean

			Return Migrate(frmParent, cnnSourceConnection, cnnDestinationConnection, Nothing, String.Empty)

		End Function


		''' <summary>
		''' The list limits the migration to these entities, unless the dialog later replaces it
		''' with its own selection.
		''' </summary>
		Public Overridable Function Migrate(frmParent As System.Windows.Forms.Form, _
			cnnSourceConnection As clConnectionManager, cnnDestinationConnection As clConnectionManager, _
			lisOriginal As IEnumerable) As Boolean

			Return Migrate(frmParent, cnnSourceConnection, cnnDestinationConnection, lisOriginal, String.Empty)

		End Function

		
		''' <summary>
		''' The filter is used only when both connections are given; when the dialog runs, it
		''' rebuilds the filter.
		''' </summary>
		Public Overridable Function Migrate(frmParent As System.Windows.Forms.Form, _
			cnnSourceConnection As clConnectionManager, cnnDestinationConnection As clConnectionManager, _
			sFilter As String) As Boolean

			Return Migrate(frmParent, cnnSourceConnection, cnnDestinationConnection, Nothing, sFilter)

		End Function


		''' <summary>
		''' Lets the user pick connections and selection when either connection is missing. It then
		''' runs the migrator on a worker thread behind a modal progress form. It returns True once
		''' that form has closed, even if the worker failed; worker errors are reported only through
		''' events.
		''' </summary>
		Public Overridable Function Migrate(frmParent As System.Windows.Forms.Form, _
			cnnSourceConnection As clConnectionManager, cnnDestinationConnection As clConnectionManager, _
			lisOriginal As IEnumerable, sFilter As String) As Boolean

			'---  costanti  ---
			Const ciArchiveTypeDefault As frmPanelArchivio.enArchiveType = frmPanelArchivio.enArchiveType.Tutti
			' Used as the thread name and as the logger source for every line the worker writes.
			Const ciThreadProcessName As String = "Migrator"

			' trattamento dei parametri opzionali
			Dim iMigrationType As EntityMigrator.enMigrationType = EntityMigrator.enMigrationType.Unknown
			' Stays empty until the connections are known, so an early failure reports an empty
			' file name.
			Dim sFileName As String = String.Empty

			'--- function ---

			' inits
			Dim bIsOverwriteExistingDestinationFile As Boolean = True
			' Both overwrite flags are True unless the dialog changes them, so migrations with
			' caller-supplied connections always overwrite.
			Dim bIsOverwriteExistingDestinationEntities As Boolean = True

			Try

#Region " Parametri e stati del menu "

				' The dialog handler captures this variable and updates it. It stays Tutti unless
				' the user opens one specific archive type, and it later chooses the filter.
				Dim oArchiveTyp As frmPanelArchivio.enArchiveType = ciArchiveTypeDefault

#End Region ' Parametri e stati del menu

#Region " Comportamento "

				' inizio delle attività
				If cnnSourceConnection Is Nothing _
					Or cnnDestinationConnection Is Nothing Then

#Region " Seleziona subito la configurazione da usare per la migration "

					' istanzia il commander
					Dim frm As New frmEntityMigratorConfiguration
					Dim oViewFormatter As New DataListViewEntityFormatter(frm.grdSelection)
					' Handles only commands whose name starts with "mnuFileOpen". The archive type
					' is taken from whichever enum name the command name contains.
					AddHandler frm.ExecuteUICommand,
						Sub(sender As Object, e As ExecuteUICommandCancelEventArgs)

							If e.Name.StartsWith("mnuFileOpen") Then

								' The comparison below is against Tutti, not against the previous
								' type. Switching from Eventi to Documenti with items selected
								' therefore still asks for confirmation.
								Dim iArchiveTypeDefault As frmPanelArchivio.enArchiveType = ciArchiveTypeDefault

								' The first match wins, and a name that matches none of the three
								' keeps the earlier value of oArchiveTyp.
								If e.Name.Contains(frmPanelArchivio.enArchiveType.Anagrafica.ToString) Then
									oArchiveTyp = frmPanelArchivio.enArchiveType.Anagrafica
								ElseIf e.Name.Contains(frmPanelArchivio.enArchiveType.Eventi.ToString) Then
									oArchiveTyp = frmPanelArchivio.enArchiveType.Eventi
								ElseIf e.Name.Contains(frmPanelArchivio.enArchiveType.Documenti.ToString) Then
									oArchiveTyp = frmPanelArchivio.enArchiveType.Documenti
								End If

								' Short-circuits so that event 2810 is generated only when a
								' specific type is chosen and the selection is not empty. The
								' dialog is displayed only when Generate returns True.
								If oArchiveTyp <> iArchiveTypeDefault _
									AndAlso CType(frm.CurrentSelection, Dictionary(Of Guid, Object)) IsNot Nothing _
									AndAlso CType(frm.CurrentSelection, Dictionary(Of Guid, Object)).Count > 0 _
									AndAlso Framework.App.BaseApp.Current.EventMan.Generate(2810, New String() {oArchiveTyp.ToString, iArchiveTypeDefault.ToString}) Then

									' Yes discards the selection and lets the open go ahead. Any
									' other answer cancels the command and keeps the selection.
									If Framework.App.BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
										frm.CurrentSelection = Nothing
									Else
										e.Cancel = True
									End If

								End If

							End If

						End Sub

					' Added second, so the caller's handler sees the command after the
					' archive-type handler, including any Cancel it set.
					If ExecuteDelegate IsNot Nothing Then
						AddHandler frm.ExecuteUICommand, ExecuteDelegate
					End If

					' Prefills the dialog with the connections that were passed; either may be
					' Nothing.
					frm.SourceConnection = cnnSourceConnection
					frm.DestinationConnection = cnnDestinationConnection

					' eseguelo
					If If(frmParent IsNot Nothing AndAlso frmParent.Visible, _
									frm.ShowDialog(frmParent), _
									frm.ShowDialog()) = Windows.Forms.DialogResult.OK _
					Then

						' raccogli gli HASH del CHECK !!!
						Dim colCheckedList As Dictionary(Of Guid, Object) = If(frm.MigrateAllContext, _
							Nothing, _
							CType(frm.CurrentSelection, Dictionary(Of Guid, Object)))
						' Replaces any filter the caller passed. Example: with no specific archive
						' opened it becomes "DisableTipo;Tutti;Blob".
						sFilter = String.Format("DisableTipo;{0};Blob", oArchiveTyp.ToString)

						' The connections are read back from the dialog. If either is still
						' Nothing, the test below goes to the cancelled branch.
						cnnSourceConnection = frm.SourceConnection
						cnnDestinationConnection = frm.DestinationConnection

						' Only in the dialog path can the overwrite flags become False.
						bIsOverwriteExistingDestinationFile = frm.OverwriteExistingDestinationFile
						bIsOverwriteExistingDestinationEntities = frm.OverwriteExistingDestinationEntities

						' When MigrateAllContext is set, or the selection was cleared, lisOriginal
						' keeps whatever the caller passed, possibly Nothing, which means a full
						' migration.
						If colCheckedList IsNot Nothing Then
							lisOriginal = colCheckedList.Values
						End If

					End If

#End Region ' Seleziona subito la configurazione da usare per la migration

				End If


				' If the dialog was cancelled with Nothing connections, this falls to the Else
				' branch, which reports the export or import cancelled.
				If cnnSourceConnection IsNot Nothing _
					AndAlso cnnDestinationConnection IsNot Nothing Then

#Region " Migration "

#Region " Instances "

					' istanzia il migrator
					Dim oMig As New ManEntityMigrator()

					' inizializza la business class
					Dim oData As DataSet = Nothing,
						oErrex As Exception = Nothing

					' definisce un delegate che richiami la funzione da processare
					Dim delgMigration As ThreadStart
					' Declared before the handlers so that the start, abort and final handlers all
					' capture the same thread.
					Dim thrMigration As Thread

#End Region ' Instances

#Region " Configuration "

					' legge il nome del file che verrà estratto automaticamente
					iMigrationType = EntityMigrator.GetMigrationType(cnnSourceConnection, cnnDestinationConnection)
					' The migration type chooses the event numbers and icons below, and the file
					' name appears in the success and error events.
					sFileName = EntityMigrator.GetMigrationFileName(cnnSourceConnection, cnnDestinationConnection)

					' Copied to the migrator before the thread starts; the worker never changes
					' them.
					oMig.OverwriteExistingDestinationFile = bIsOverwriteExistingDestinationFile
					oMig.OverwriteExistingDestinationEntities = bIsOverwriteExistingDestinationEntities

					' Worker body. It logs the start, pushes a progress bar sized by the
					' migrator's entity-type count, and runs the list or filter-only migration. An
					' exception is stored in oErrex rather than rethrown, so that LastPop can
					' report it.
					delgMigration =
						Sub()

							' If PushProgressBar throws, the GUID stays Empty, and that is what
							' PopProgressBar receives in Finally.
							Dim guidLastOperation As Guid = Guid.Empty,
								swcElaborationTime As Stopwatch = Stopwatch.StartNew

							Try
								' inizializza
								Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine(ciThreadProcessName, enGlobalLoggerSeverity.Info, "{0} thread started", ciThreadProcessName)

								' aggiunge indicatore di attività
								guidLastOperation = Framework.App.BaseApp.Current.GlobalLogger.PushProgressBar(ciThreadProcessName, oMig.EntityTypes.Count)

								' A Nothing list means the migrator selects its entities by the
								' filter alone.
								If lisOriginal Is Nothing Then

									oData = oMig.Migrate(cnnSourceConnection, cnnDestinationConnection, sFilter)

								Else

									oData = oMig.Migrate(cnnSourceConnection, cnnDestinationConnection, lisOriginal, sFilter)

								End If

							Catch ex As Exception

								oErrex = ex

								' Logged at Critical here; the user-facing event is raised later
								' by LastPop on the form's side.
								Framework.App.BaseApp.Current.GlobalLogger.Append(ciThreadProcessName, enGlobalLoggerSeverity.Critical, ex)

							Finally

								swcElaborationTime.Stop()

								Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine(ciThreadProcessName, enGlobalLoggerSeverity.Info, "{0} thread ended. Elapsed time: {1}.",
									ciThreadProcessName, swcElaborationTime.Elapsed.ToString)

								swcElaborationTime = Nothing

								' completa le procedure
								Framework.App.BaseApp.Current.GlobalLogger.PopProgressBar(guidLastOperation)

							End Try

						End Sub
					' Created but not started here. Only the progress form's
					' StartingAsyncOperation event starts it, so the work begins once the form is
					' running.
					thrMigration = New Thread(delgMigration)

					' istanzia il form box con la progress bar
					Dim frmProgress As New frmGenericProgressLog("Migrator")

					' Gives the thread its name and the application's cultures before Start, so
					' formatting on the worker matches the UI.
					Dim delgStartingAsyncOperationCancelEventHandler As EventHandler(Of CancelEventArgs) =
						Sub(sender As Object, e As CancelEventArgs)

							' inizializza
							thrMigration.Name = ciThreadProcessName
							thrMigration.CurrentCulture = My.Application.Culture
							thrMigration.CurrentUICulture = My.Application.UICulture
							' As a background thread, it does not keep the process alive if the
							' application exits while it runs.
							thrMigration.IsBackground = True

							' trasferisci i valori in gioco all'interno del thread
							thrMigration.Start()

							' il thread non va subito in crisi visto che è stato mappato alla funzione d'azione
							e.Cancel = False

						End Sub

					' While the worker is alive, this asks for confirmation. Yes sets e.Cancel
					' True and raises NeedCancel, which the migrator polls to stop itself. Any
					' other answer sets e.Cancel False, and with no live thread e.Cancel is True.
					Dim delgAbortingAsyncOperationCancelEventHandler As EventHandler(Of CancelEventArgs) =
						Sub(sender As Object, e As CancelEventArgs)

							If thrMigration IsNot Nothing _
									AndAlso thrMigration.IsAlive Then

								' Events are offsets from the migration type, as used in this
								' method: +1 done, +2 error, +3 abort question, +4 cancelled.
								Framework.App.BaseApp.Current.EventMan.Generate(iMigrationType + 3, New String() {})

								If Framework.App.BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then

									e.Cancel = True

									oMig.NeedCancel = True

								Else

									e.Cancel = False

								End If

							Else
								e.Cancel = True
							End If

						End Sub

					' Picks the icon and event from the outcome. An exception is reported as +2
					' with the file name, a requested cancel as +4, and otherwise +1 with the file
					' name; then the event is displayed.
					Dim delgLastPop As EventHandler(Of EventArgs) =
						Sub(sender As Object, e As EventArgs)

							' codice eseguibile alla fine del thread
							If oErrex Is Nothing Then

								' Checked only when there was no exception, so a cancel that ended
								' in an exception is reported as an error.
								If oMig.NeedCancel Then

									frmProgress.OperationIcon = absIconManager.Current.GetSingleResourceImage(
										If(iMigrationType = EntityMigrator.enMigrationType.Import, _
											"tbrImportAbort", "tbrExportAbort"), _
										enIconSize.Size32x32)
									Framework.App.BaseApp.Current.EventMan.Generate(iMigrationType + 4, New String() {})

								Else

									frmProgress.OperationIcon = absIconManager.Current.GetSingleResourceImage( _
										If(iMigrationType = EntityMigrator.enMigrationType.Import, _
											"tbrImportDone", "tbrExportDone"), _
										enIconSize.Size32x32)
									Framework.App.BaseApp.Current.EventMan.Generate(iMigrationType + 1, New String() {sFileName})

								End If

							Else

								frmProgress.OperationIcon = absIconManager.Current.GetSingleResourceImage( _
									If(iMigrationType = EntityMigrator.enMigrationType.Import, _
										"tbrImportAbort", "tbrExportAbort"), _
									enIconSize.Size32x32)

								Framework.App.BaseApp.Current.EventMan.Generate(iMigrationType + 2, oErrex, New String() {sFileName})

							End If

							' show the logger
							Framework.App.BaseApp.Current.EventMan.Display()

						End Sub

					' aggancia gli eventi
					AddHandler frmProgress.StartingAsyncOperation, delgStartingAsyncOperationCancelEventHandler
					AddHandler frmProgress.AbortingAsyncOperation, delgAbortingAsyncOperationCancelEventHandler

					' All three handlers must be attached before ShowDialog, because the form
					' raises StartingAsyncOperation while it is shown.
					AddHandler frmProgress.LastPop, delgLastPop

					' cambia le impostazioni del fomr con le progressbar
					frmProgress.OperationIcon = absIconManager.Current.GetSingleResourceImage( _
						If(iMigrationType = EntityMigrator.enMigrationType.Import, _
							"tbrImportRunning", "tbrExportRunning"), enIconSize.Size32x32)

#End Region ' Configuration

#Region " Run "

#Region " Show the Progress BarForm "

					' mostra il form che rappresenta la progress bar
					If frmParent IsNot Nothing AndAlso frmParent.Visible Then
						' Blocks until the progress form closes, and uses the parent only if it is
						' visible.
						frmProgress.ShowDialog(frmParent)
					Else
						frmProgress.ShowDialog()
					End If

#End Region ' Show

#End Region ' Run

					' sgancia gli eventi
					RemoveHandler frmProgress.StartingAsyncOperation, delgStartingAsyncOperationCancelEventHandler
					' Removed once the form has closed, so the captured closures no longer hang on
					' the form's events.
					RemoveHandler frmProgress.AbortingAsyncOperation, delgAbortingAsyncOperationCancelEventHandler

					RemoveHandler frmProgress.LastPop, delgLastPop

					' chiude il thread in modo ordinato
					If thrMigration.ThreadState = System.Threading.ThreadState.Running Then
						' Only a thread whose state is exactly Running is aborted; a waiting or
						' finished thread is left as it is.
						thrMigration.Abort()
						thrMigration = Nothing
					End If

#End Region ' Migration

					' True here means the progress run took place, not that every entity migrated.
					Migrate = True

				Else

					' The connection pair was not available, so no thread is created.
					Migrate = False

					' Reached when no connection pair is available, for example when the dialog
					' was dismissed: the export or import that was asked for reports itself cancelled.
					Framework.App.BaseApp.Current.EventMan.Generate(EntityMigrator.GetMigrationType(cnnSourceConnection, cnnDestinationConnection) + 4, New String() {})

				End If

#End Region ' Comportamento

			Catch ex As Exception

				' iMigrationType may still be Unknown and sFileName empty if the failure came
				' before configuration, and the event number then derives from Unknown.
				Migrate = False

				Framework.App.BaseApp.Current.EventMan.Generate(iMigrationType + 2, ex, New String() {sFileName})

			End Try

		End Function


		''' <summary>
		''' Uses the application's current connection as both source and destination, so entities
		''' are copied inside one database.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, lisOriginal As IEnumerable) As Boolean

			Dim cnnConnection As clConnectionManager = Framework.App.BaseApp.Current.ConnectionMan(Framework.App.BaseApp.Current.ConnectionKey)

			Return Copy(frmParent, cnnConnection, cnnConnection, lisOriginal, Nothing, Nothing)

		End Function


		''' <summary>
		''' Same single connection; tableConfigs is passed through to the migrator's Copy.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, lisOriginal As IEnumerable, tableConfigs As DataTable()) As Boolean

			Dim cnnConnection As clConnectionManager = Framework.App.BaseApp.Current.ConnectionMan(Framework.App.BaseApp.Current.ConnectionKey)

			Return Copy(frmParent, cnnConnection, cnnConnection, lisOriginal, tableConfigs, Nothing)

		End Function


		''' <summary>
		''' Same single connection, copying under cNewParent.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, lisOriginal As IEnumerable, cNewParent As Object) As Boolean

			Dim cnnConnection As clConnectionManager = Framework.App.BaseApp.Current.ConnectionMan(Framework.App.BaseApp.Current.ConnectionKey)

			Return Copy(frmParent, cnnConnection, cnnConnection, lisOriginal, Nothing, cNewParent)

		End Function


		''' <summary>
		''' Same single connection, with both table configurations and a new parent.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, lisOriginal As IEnumerable, tableConfigs As DataTable(), _
			cNewParent As Object) As Boolean

			Dim cnnConnection As clConnectionManager = Framework.App.BaseApp.Current.ConnectionMan(Framework.App.BaseApp.Current.ConnectionKey)

			Return Copy(frmParent, cnnConnection, cnnConnection, lisOriginal, tableConfigs, cNewParent)

		End Function
		
		''' <summary>
		''' The given connection serves as both source and destination.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, cnnDestinationConnection As clConnectionManager, _
			lisOriginal As IEnumerable) As Boolean

			Return Copy(frmParent, cnnDestinationConnection, cnnDestinationConnection, lisOriginal, Nothing, Nothing)

		End Function


		''' <summary>
		''' The given connection is both ends, with table configurations.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, cnnDestinationConnection As clConnectionManager, _
			lisOriginal As IEnumerable, tableConfigs As DataTable()) As Boolean

			Return Copy(frmParent, cnnDestinationConnection, cnnDestinationConnection, lisOriginal, tableConfigs, Nothing)

		End Function


		''' <summary>
		''' Copies between two different connections with no table configurations.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, cnnSourceConnection As clConnectionManager, _
			cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable) As Boolean

			Return Copy(frmParent, cnnSourceConnection, cnnDestinationConnection, lisOriginal, Nothing, Nothing)

		End Function


		''' <summary>
		''' Copies between two connections with table configurations but no new parent.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, cnnSourceConnection As clConnectionManager, _
			cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable, tableConfigs As DataTable()) As Boolean

			Return Copy(frmParent, cnnSourceConnection, cnnDestinationConnection, lisOriginal, tableConfigs, Nothing)

		End Function


		''' <summary>
		''' Follows the same thread and progress-form pattern as Migrate, without the configuration
		''' dialog. Outcomes use fixed numbers 2501 to 2504 in the same layout as Migrate's offsets,
		''' and the icons are the clone icons.
		''' </summary>
		Public Overridable Function Copy( _
			frmParent As System.Windows.Forms.Form, cnnSourceConnection As clConnectionManager, _
			cnnDestinationConnection As clConnectionManager, lisOriginal As IEnumerable, _
			tableConfigs As DataTable(), cNewParent As Object) As Boolean

			'---  costanti  ---
			Const ciThreadProcessName As String = "Migrator"

			'--- function ---

			Try

#Region " Actions "

				' If either connection is Nothing, the method raises 2504 and returns False
				' without creating a thread.
				If cnnSourceConnection IsNot Nothing _
					AndAlso cnnDestinationConnection IsNot Nothing Then

#Region " Copier "

#Region " Instances "

					' istanzia il migrator
					Dim oMig As New ManEntityMigrator()

					' inizializza la business class
					Dim oData As DataSet = Nothing,
						oErrex As Exception = Nothing

					' definisce un delegate che richiami la funzione da processare
					Dim delgCopying As ThreadStart
					' Declared ahead so the handlers capture it, exactly as in Migrate.
					Dim thrCopying As Thread

#End Region ' Instances

#Region " Configuration "

					' Worker body. An exception goes to oErrex for LastPop, and Finally always
					' logs the elapsed time and pops the progress bar.
					delgCopying =
						Sub()

							Dim guidLastOperation As Guid = Guid.Empty,
								swcElaborationTime As Stopwatch = Stopwatch.StartNew

							Try
								' inizializza
								Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine(ciThreadProcessName, enGlobalLoggerSeverity.Info, "{0} thread started", ciThreadProcessName)

								' aggiunge indicatore di attività
								guidLastOperation = Framework.App.BaseApp.Current.GlobalLogger.PushProgressBar(ciThreadProcessName, oMig.EntityTypes.Count)

								' cNewParent picks the migrator overload: without it the copies
								' are made without reparenting.
								If cNewParent Is Nothing Then

									oData = oMig.Copy(cnnSourceConnection, cnnDestinationConnection, lisOriginal, tableConfigs)

								Else

									oData = oMig.Copy(cnnSourceConnection, cnnDestinationConnection, lisOriginal, tableConfigs, cNewParent)

								End If

							Catch ex As Exception

								oErrex = ex

								Framework.App.BaseApp.Current.GlobalLogger.Append(ciThreadProcessName, enGlobalLoggerSeverity.Critical, ex)

							Finally

								swcElaborationTime.Stop()

								Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine(ciThreadProcessName, enGlobalLoggerSeverity.Info, "{0} thread ended. Elapsed time: {1}.",
									ciThreadProcessName, swcElaborationTime.Elapsed.ToString)

								swcElaborationTime = Nothing

								' completa le procedure
								Framework.App.BaseApp.Current.GlobalLogger.PopProgressBar(guidLastOperation)

							End Try

						End Sub
					' Started only from StartingAsyncOperation, as in Migrate.
					thrCopying = New Thread(delgCopying)

					' istanzia il form box con la progress bar
					Dim frmProgress As New frmGenericProgressLog("Migrator")

					' Sets the name, cultures and background flag before Start, the same as in
					' Migrate.
					Dim delgStartingAsyncOperationCancelEventHandler As EventHandler(Of CancelEventArgs) =
						Sub(sender As Object, e As CancelEventArgs)

							' inizializza
							thrCopying.Name = ciThreadProcessName
							thrCopying.CurrentCulture = My.Application.Culture
							thrCopying.CurrentUICulture = My.Application.UICulture
							thrCopying.IsBackground = True

							' trasferisci i valori in gioco all'interno del thread
							thrCopying.Start()

							' il thread non va subito in crisi visto che è stato mappato alla funzione d'azione
							e.Cancel = False

						End Sub

					' Same confirmation as in Migrate, with fixed event 2503: Yes raises
					' NeedCancel and sets e.Cancel True.
					Dim delgAbortingAsyncOperationCancelEventHandler As EventHandler(Of CancelEventArgs) =
						Sub(sender As Object, e As CancelEventArgs)

							If thrCopying IsNot Nothing _
									AndAlso thrCopying.IsAlive Then

								Framework.App.BaseApp.Current.EventMan.Generate(2503, New String() {})

								If Framework.App.BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then

									e.Cancel = True

									oMig.NeedCancel = True

								Else

									e.Cancel = False

								End If

							Else
								e.Cancel = True
							End If

						End Sub

					' An error is reported as 2502 with the exception, a requested cancel as 2504,
					' and success as 2501. An exception takes precedence over NeedCancel.
					Dim delgLastPop As EventHandler(Of EventArgs) =
						Sub(sender As Object, e As EventArgs)

							' codice eseguibile alla fine del thread
							If oErrex Is Nothing Then

								If oMig.NeedCancel Then
									frmProgress.OperationIcon = absIconManager.Current.GetSingleResourceImage("tbrCloneAbort", enIconSize.Size32x32)
									Framework.App.BaseApp.Current.EventMan.Generate(2504, New String() {})
								Else
									frmProgress.OperationIcon = absIconManager.Current.GetSingleResourceImage("tbrCloneDone", enIconSize.Size32x32)
									Framework.App.BaseApp.Current.EventMan.Generate(2501, New String() {})
								End If

							Else
								frmProgress.OperationIcon = absIconManager.Current.GetSingleResourceImage("tbrCloneAbort", enIconSize.Size32x32)
								Framework.App.BaseApp.Current.EventMan.Generate(2502, oErrex, New String() {})
							End If

							' show the logger
							Framework.App.BaseApp.Current.EventMan.Display()

						End Sub

					' aggancia gli eventi
					AddHandler frmProgress.StartingAsyncOperation, delgStartingAsyncOperationCancelEventHandler
					AddHandler frmProgress.AbortingAsyncOperation, delgAbortingAsyncOperationCancelEventHandler

					' Attached before ShowDialog so the start event reaches its handler.
					AddHandler frmProgress.LastPop, delgLastPop

#End Region ' Configuration

#Region " Run "

#Region " Show the Progress BarForm "

					' cambia le impostazioni del fomr con le progressbar
					frmProgress.OperationIcon = absIconManager.Current.GetSingleResourceImage("tbrCloneRunning", enIconSize.Size32x32)

					' mostra il form che rappresenta la progress bar
					If frmParent IsNot Nothing AndAlso frmParent.Visible Then
						' The modal form blocks until it closes, and uses the parent only when it
						' is visible.
						frmProgress.ShowDialog(frmParent)
					Else
						frmProgress.ShowDialog()
					End If

#End Region ' Show

#End Region ' Run

					' sgancia gli eventi
					RemoveHandler frmProgress.StartingAsyncOperation, delgStartingAsyncOperationCancelEventHandler
					' Handlers are detached after the form closes.
					RemoveHandler frmProgress.AbortingAsyncOperation, delgAbortingAsyncOperationCancelEventHandler

					RemoveHandler frmProgress.LastPop, delgLastPop

					' chiude il thread in modo ordinato
					If thrCopying.ThreadState = System.Threading.ThreadState.Running Then
						' Aborted only when the thread state is exactly Running.
						thrCopying.Abort()
						thrCopying = Nothing
					End If

#End Region ' Copier

					' True once the progress form has run; worker failures surface only through
					' 2502.
					Copy = True

				Else

					' No connection pair is available, so the same event as a user cancel is
					' raised.
					Copy = False
					
					Framework.App.BaseApp.Current.EventMan.Generate(2504, New String() {})

				End If

#End Region ' Actions

			Catch ex As Exception

				Copy = False

				' An exception on the calling thread, such as from the form, is reported as 2502
				' with no parameters.
				Framework.App.BaseApp.Current.EventMan.Generate(2502, ex, New String() {})

			End Try

		End Function

		
		''' <summary>
		''' Moves with no table configurations, so the entity's one-argument Cut is called.
		''' </summary>
		Public Overridable Function Cut(cOriginal As Object, cNewParent As Object) As Boolean

			Return Cut(cOriginal, Nothing, cNewParent)

		End Function

		
		''' <summary>
		''' Moves cOriginal under cNewParent and saves it through a new context on the current
		''' connection. Returns False when cNewParent is Nothing, when the types do not match, when the
		''' entity's own Cut refuses the move (nothing is saved then), or on error.
		''' </summary>
		Public Overridable Function Cut( _
			cOriginal As Object, tableConfigs As DataTable(), cNewParent As Object) As Boolean

			' flags
			Dim bCutted As Boolean = False

			'--- function ---

			Try

				' A Nothing parent returns False with no event and no save.
				If cNewParent IsNot Nothing Then

					Using New clWaitCursor

						' Compared against the BaseType of the parent's runtime type. The Type
						' that GenericInterfaceGetType finds for cOriginal's
						' ISupportEditCutEntity(Of ) must be that very Type, or nothing happens
						' and the result stays False.
						Dim oEntityType As Type = cNewParent.GetType.BaseType

						' edita il singolo oggetto
						' ---------------------------------------------------------

						' verifica il tipo
						If Framework.App.BaseApp.GenericInterfaceGetType(cOriginal.GetType, GetType(ISupportEditCutEntity(Of ))) Is oEntityType Then

							' A fresh context from the current connection's factory, disposed at
							' End Using, so the save does not depend on any other open context.
							Using oContext As adrman = CType( _
								Framework.App.BaseApp.Current.ConnectionMan(Framework.App.BaseApp.Current.ConnectionKey).DbContextFactory.Create,
								adrman)

								' usa il DataSet con i riferimenti per aggiornare lo stato dell'Entity
								Dim oCtxSink As DataSet = Nothing
								' An empty array counts as Nothing. The tables are added to a new
								' DataSet named "Cut", and a table that already belongs to another
								' DataSet throws, which ends up in the Catch.
								If tableConfigs IsNot Nothing _
									AndAlso tableConfigs.Length > 0 _
								Then
									oCtxSink = New DataSet("Cut")
									oCtxSink.Tables.AddRange(tableConfigs)
								End If
								If oCtxSink IsNot Nothing Then
									' A late-bound call on Object, so any Cut method that
									' cOriginal exposes is used, and its result is converted with
									' CBool.
									bCutted = CBool(cOriginal.Cut(cNewParent, oCtxSink))
								Else
									bCutted = CBool(cOriginal.Cut(cNewParent))
								End If

								' forza il salvataggio delle modifiche
								If bCutted Then
									' Setting the state on the entry attaches cOriginal to this
									' context and marks it changed, so SaveChanges writes it back.
									oContext.Entry(cOriginal).State = EntityState.Modified
									oContext.SaveChanges()
								End If

							End Using

							' Runs after the context is disposed, so the clipboard is cleared and
							' the "Indicate.Cut" line is logged only after a successful save.
							If bCutted Then

								' secondary effect
								Clipboard.Clear()

								' notification
								Framework.App.BaseApp.Current.GlobalLogger.AppendLine(
									String.Concat("Indicate.", enMenuIndex.Cut.ToString()),
									String.Empty)

							End If

						End If

						' ---------------------------------------------------------

					End Using

				End If

			Catch ex As Exception

				bCutted = False

				' Any failure, including a refused type cast or a save error, raises 2502 and
				' returns False.
				Framework.App.BaseApp.Current.EventMan.Generate(2502, ex, New String() {})

			End Try

			Cut = bCutted

		End Function

		''' <summary>
		''' ADR's document windows make no new item themselves: a new document (no object GUID) is made by the
		''' property window or wizard of the same name ("DocEsenzione.pro", "docScheda.Wizard.ONU.pro"), whose
		''' parameters, once it is confirmed, name what it saved; the document window then opens on that.
		''' </summary>
		Public Overrides Function OpenDOC(Of T As System.Windows.Forms.Form)(args As Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Tuple(Of Boolean, T)
			' Strips a trailing ".doc" regardless of case. Example: "DocEsenzione.doc" becomes
			' "DocEsenzione", and the lookup key is "docesenzione.pro".
			Dim sObject As String = If(args.Object.EndsWith(".doc", StringComparison.OrdinalIgnoreCase), args.Object.Remove(args.Object.Length - 4), args.Object)
			' Applies only to new documents (empty GUID) that are not already property-window
			' arguments, and only when a matching ".pro" form type is registered.
			If args.ObjectGUID = Guid.Empty AndAlso Not TypeOf args Is Framework.UI.FormManager.Events.OpenProFormEventArgs _
				AndAlso Me.FormTypes.ContainsKey(String.Concat(sObject, ".pro").ToLowerInvariant) Then
				Dim argsPro As New Framework.UI.FormManager.Events.OpenProFormEventArgs(sObject, args.Parameters)
				Dim res As Tuple(Of Boolean, System.Windows.Forms.Form) = Me.OpenPRO(Of System.Windows.Forms.Form)(argsPro)
				' A failed open, or any result other than OK, returns (False, Nothing) and never
				' opens the document window.
				If Not res.Item1 OrElse argsPro.FormResult <> System.Windows.Forms.DialogResult.OK Then Return New Tuple(Of Boolean, T)(False, Nothing)
				' The property form must implement IFormManagerSupport for property arguments; its
				' Parameters describe what it saved.
				Dim argsNew As Framework.UI.FormManager.Events.OpenDocFormEventArgs = CType(res.Item2, Framework.UI.FormManager.Interfaces.IFormManagerSupport(Of Framework.UI.FormManager.Events.OpenProFormEventArgs)).Parameters
				' An empty GUID means nothing was saved, so no document opens.
				If argsNew.ObjectGUID = Guid.Empty Then Return New Tuple(Of Boolean, T)(False, Nothing)
				' Rebuilt from the saved object's name, parent, GUID and parameters, so the base
				' opens an existing item.
				args = New Framework.UI.FormManager.Events.OpenDocFormEventArgs(argsNew.Object, argsNew.ObjectParent, argsNew.ObjectGUID, argsNew.Parameters)
			End If
			Return MyBase.OpenDOC(Of T)(args)
		End Function

		''' <summary>
		''' The new-item list may name several property windows, separated by ";" ("Azienda.pro;Consulente.pro",
		''' the company and its consultant of a new archive): each opens in turn on what the one before saved
		''' (ParentGUID), as long as they are confirmed.
		''' </summary>
		Public Overrides Function OpenPRO(Of T As System.Windows.Forms.Form)(args As Framework.UI.FormManager.Events.OpenProFormEventArgs) As Tuple(Of Boolean, T)
			' A single name goes straight to the base implementation.
			If Not args.Object.Contains(";") Then Return MyBase.OpenPRO(Of T)(args)
			Dim res As Tuple(Of Boolean, T) = Nothing
			' A Nothing parameter set starts as an empty dictionary.
			Dim dicParameters As Dictionary(Of String, Object) = If(args.Parameters, New Dictionary(Of String, Object))
			For Each sObject As String In args.Object.Split(";"c)
				' Each window gets its own copy of the parameters. Only ParentGUID, written after
				' each confirmed window, carries over to the next one.
				Dim argsOne As New Framework.UI.FormManager.Events.OpenProFormEventArgs(sObject, New Dictionary(Of String, Object)(dicParameters))
				res = MyBase.OpenPRO(Of T)(argsOne)
				' The caller's args always hold the FormResult of the last window that was opened.
				args.FormResult = argsOne.FormResult
				If Not res.Item1 OrElse argsOne.FormResult <> System.Windows.Forms.DialogResult.OK Then Exit For
				' Example: for "Azienda.pro;Consulente.pro", Consulente opens with ParentGUID set
				' to the ObjectGUID that Azienda saved.
				dicParameters(Framework.UI.FormManager.Enums.enDefaultParameters.ParentGUID.ToString) = CType(res.Item2, Framework.UI.FormManager.Interfaces.IFormManagerSupport(Of Framework.UI.FormManager.Events.OpenProFormEventArgs)).Parameters.ObjectGUID
			Next
			' Returns the result of the last window opened, which is the one that stopped the
			' chain if any did.
			Return res
		End Function

#End Region ' Methods

#Region " Constructors "

		''' <summary>
		''' Uses the application's install directory as the path passed to the base form manager.
		''' </summary>
		Public Sub New()

			MyClass.New(My.Application.Info.DirectoryPath)

		End Sub

	
		Public Sub New(sPercorso As String)
			MyBase.New(sPercorso)

		End Sub

#End Region ' Constructors

End Class
End Namespace
#End Region ' Class WinManager
