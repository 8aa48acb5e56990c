' Backs up and restores the application's current SQL Server database in two ways: the SMO Backup
' and Restore objects, or plain BACKUP and RESTORE statements. It can also detach the database and
' copy or zip its .mdf file directly. BackupDatabase and RestoreDatabase build a chain of handlers
' on a progress dialog; each handler tries one route on the custom device or the default device
' and stores the next handler as the dialog's action. The Set* properties are state shared by
' every step, and the restore steps write the set number they choose back into SetNumber. Server
' messages and errors go through proFillError into the global logger under the Backup and Restore
' areas, and GetDirectoryContent and GetBackupContent let a caller browse server drives, folders,
' .BAK files and the sets inside a backup file.
Imports System.Data.SqlClient
Imports System.IO
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

Namespace Jallavik.Framework.Data.Sql

	''' <summary>
	''' Holds one backup or restore configuration. Set the Set* properties before calling
	''' BackupDatabase or RestoreDatabase, because the handler lambdas read them when each step
	''' runs, not when the chain is built.
	''' </summary>
	Public Class clRANU

#Region " Properties "

#Region " Backup Device Path "

		''' <summary>
		''' Backup file path used by the custom steps. When it is empty, BackupDatabase and
		''' RestoreDatabase build a chain without custom steps, and every step uses DefaultSetDevice
		''' instead.
		''' </summary>
		Private sSetDevice As String = String.Empty
		Public Property SetDevice() As String
			Get
				Return Me.sSetDevice
			End Get
			Set(ByVal Value As String)
				Me.sSetDevice = Value
			End Set
		End Property

#End Region

#Region " bakupset Name "
		''' <summary>
		''' Name written into the backup set header. When it is empty, both backup routes and
		''' proFillDump fall back to DefaultSetName.
		''' </summary>
		Private sSetName As String = String.Empty
		Public Property SetName() As String
			Get
				Return Me.sSetName
			End Get
			Set(ByVal Value As String)
				Me.sSetName = Value
			End Set
		End Property

		''' <summary>
		''' Description stored with the backup set, but only when it is not empty: the SQL script
		''' then adds a DESCRIPTION clause, and the SMO route passes it as is. The file-copy methods
		''' use it as the zip comment and build their own text when it is empty.
		''' </summary>
		Private sSetDescription As String = String.Empty
		Public Property SetDescription() As String
			Get
				Return Me.sSetDescription
			End Get
			Set(ByVal Value As String)
				Me.sSetDescription = Value
			End Set
		End Property

		''' <summary>
		''' When True, a backup replaces what the device already holds (FORMAT in the script,
		''' Initialize in SMO). When False, the script appends the new set with NOINIT. It also
		''' chooses between event 1429 and 1428 when a custom backup falls back to the default
		''' device.
		''' </summary>
		Private boOverrideSet As Boolean = False
		Public Property OverrideSet() As Boolean
			Get
				Return Me.boOverrideSet
			End Get
			Set(ByVal Value As Boolean)
				Me.boOverrideSet = Value
			End Set
		End Property

		''' <summary>
		''' Position of the set to restore within the backup device. Zero or less makes both restore
		''' routes read the device header and take the last set. They then store the chosen number
		''' back here, so later steps and the result messages see the same value.
		''' </summary>
		Private iSetNumber As Integer = 0
		Public Property SetNumber() As Integer
			Get
				Return Me.iSetNumber
			End Get
			Set(ByVal Value As Integer)
				Me.iSetNumber = Value
			End Set
		End Property

		''' <summary>
		''' A bare file name built from the product code, with no folder: a code of XYZ gives
		''' XYZ.BAK.
		''' </summary>
		Public ReadOnly Property DefaultSetDevice() As String
			Get
				Return BaseApp.Current.ProductInternalCode & ".BAK"
			End Get
		End Property

		Public ReadOnly Property DefaultSetName() As String
			Get
				Dim sPrefix As String = BaseApp.Current.ProductInternalCode & "-"
				Dim dNow As DateTime = Now
				' Gives the prefix, the date as yyyyMMdd, a dash and the local time as HHmmss. A
				' call at 9:05:07 ends in -090507, and two calls within the same second return the
				' same name.
				Return sPrefix & dNow.Year.ToString("0000") & dNow.Month.ToString("00") & dNow.Day.ToString("00") & "-" & dNow.Hour.ToString("00") & dNow.Minute.ToString("00") & dNow.Second.ToString("00")
			End Get
		End Property

		Public ReadOnly Property DefaultSetDescription() As String
			Get
				Return BaseApp.Current.EventMan.UserCI
			End Get
		End Property

		''' <summary>
		''' When True, a failed custom SQL-script step moves on to the default device with status
		''' AskUserAndRetry. When False, that failure is final and the status is Failed.
		''' </summary>
		Private boAskTryDefault As Boolean = True
		Public Property AskTryDefault() As Boolean
			Get
				Return Me.boAskTryDefault
			End Get
			Set(ByVal Value As Boolean)
				Me.boAskTryDefault = Value
			End Set
		End Property
#End Region

#End Region

#Region " Methods "

#Region " File System Drivers "


		''' <summary>
		''' With no path, the worker overload lists the server's fixed drives instead of a folder.
		''' </summary>
		Public Function GetDirectoryContent() As IDictionary(Of String, IList(Of Object))
			Return Me.GetDirectoryContent(String.Empty)
		End Function

		''' <summary>
		''' Returns a dictionary keyed by kind: "&lt;DRIVES&gt;", "&lt;DIR&gt;" and ".BAK" hold
		''' names, and "&lt;EX&gt;" holds the one exception caught. A key is added only when it has
		''' at least one entry, so an empty dictionary means nothing usable came back. The drives
		''' and folders are those seen by the SQL Server machine, because the extended procedures
		''' run there, not on the client.
		''' </summary>
		Public Function GetDirectoryContent(ByVal sPath As String) As IDictionary(Of String, IList(Of Object))

			Dim tReturn As New Dictionary(Of String, IList(Of Object))(10)

			Try
				Dim sSQL As String = String.Empty

				Dim cConnectionManager As clConnectionManager = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)

				If String.IsNullOrEmpty(sPath) Then

					' xp_fixeddrives returns one row per fixed drive with the drive letter in
					' column 0. A colon is appended so that a row C becomes C:, which can be
					' passed straight back as sPath for the next level.
					Dim sConnectionString As String = cConnectionManager.MyConnection("xp_fixeddrives").ConnectionString
					sSQL = "EXEC master.sys.xp_fixeddrives"

					Using cConnection As New SqlConnection(sConnectionString)

						Using cCommand As New SqlCommand(sSQL, cConnection)

							cConnection.Open()

							cCommand.CommandType = CommandType.Text
							Dim dr As SqlDataReader = cCommand.ExecuteReader()
							If dr.HasRows Then
								Dim tList As New List(Of Object)(2)
								Do While dr.Read
									' Drive letters are collected in the order the server returns
									' them.
									tList.Add(String.Concat(dr.GetString(0), ":"))
								Loop
								tReturn.Add("<DRIVES>", tList)
							End If

							cConnection.Close()

						End Using

					End Using

				Else

					Dim sConnectionString As String = cConnectionManager.MyConnection("xp_dirtree").ConnectionString
					' The two 1 arguments ask xp_dirtree for a single level of depth and for files
					' as well as folders. Column 0 is the entry name and column 2 is 1 for a file
					' and 0 for a folder.
					sSQL = "EXEC master.sys.xp_dirtree @Path,1,1"

					Using cConnection As New SqlConnection(sConnectionString)

						Using cCommand As New SqlCommand(sSQL, cConnection)

							cConnection.Open()

							cCommand.CommandType = CommandType.Text
							' The path goes in as a parameter, so quotes or spaces in folder names
							' need no escaping in the statement text.
							cCommand.Parameters.AddWithValue("@Path", sPath)
							Dim dr As SqlDataReader = cCommand.ExecuteReader()
							If dr.HasRows Then
								Dim tDIRList As List(Of Object) = Nothing
								Dim tBAKList As List(Of Object) = Nothing
								Do While dr.Read
									Dim sDirName As String = dr.GetString(0)
									' Files are kept only when the name ends in .BAK in any letter
									' case, so Data.bak is listed and Data.mdf is dropped. Folders
									' are always kept.
									If CByte(dr.GetValue(2)) = &H1 Then
										If sDirName.ToUpperInvariant().EndsWith(".BAK") Then
											' Lists are created lazily, so a category with no
											' entries never gets a key in the result.
											If tBAKList Is Nothing Then
												tBAKList = New List(Of Object)(5)
											End If
											tBAKList.Add(sDirName)
										End If
									Else
										If tDIRList Is Nothing Then
											tDIRList = New List(Of Object)(5)
										End If
										tDIRList.Add(sDirName)
									End If
								Loop
								If tDIRList IsNot Nothing Then
									tReturn.Add("<DIR>", tDIRList)
								End If
								If tBAKList IsNot Nothing Then
									tReturn.Add(".BAK", tBAKList)
								End If
							End If

							cConnection.Close()

						End Using

					End Using

				End If

			Catch ex As Exception

				' The exception is returned inside the dictionary rather than thrown, so callers
				' must look for the "<EX>" key instead of catching.
				tReturn.Add("<EX>", New List(Of Object)(New Object() {ex}))

			End Try

			Return tReturn

		End Function

#End Region

#Region " RANU Actions "

		''' <summary>
		''' Runs a backup through the progress dialog and returns its LastStatus. With SetDevice
		''' set, the steps are: dump, SMO on SetDevice, script on SetDevice, then (if AskTryDefault)
		''' SMO on the default device and script on the default device. Without SetDevice, the chain
		''' is dump, SMO default, script default. Each step raises its own event number on success
		''' or failure.
		''' </summary>
		Public Function BackupDatabase() As enRANUActionStatus
			Dim rDlgBAR As New frmBackupRestoreProgress()
			' All handlers are declared before any is assigned. Each lambda captures these
			' variables, so it reads whichever handler they hold at the moment it runs.
			Dim BAREHReTry As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
			Dim BAREHCustomLibrary As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
			Dim BAREHCustomSQLScript As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
			Dim BAREHDefaultLibrary As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
			Dim BAREHDefaultSQLScript As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing

			' Last step of every chain. Any failure here is final (Failed), and ActionDelegate is
			' always cleared, so no further step is queued whatever the outcome.
			BAREHDefaultSQLScript = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
										Try
											' SilentMode stays True until the last line of the
											' Finally block, after the result event has been
											' generated, and it is reset even when the step
											' throws.
											BaseApp.Current.EventMan.SilentMode = True
											BaseApp.Current.GlobalLogger.AppendLine("Backup", enGlobalLoggerSeverity.Info, "CALL:proBackupDatabaseWithSQLScript()")
											BaseApp.Current.GlobalLogger.AppendLine("Backup")
											If Not Me.proBackupDatabaseWithSQLScript() Then
												e.Status = enRANUActionStatus.Failed
											Else
												e.Status = enRANUActionStatus.OK
											End If
										Catch ex As Exception
											e.Status = enRANUActionStatus.Failed
											BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Critical, ex)
										Finally
											rDlgBAR.ActionDelegate = Nothing
											If e.Status = enRANUActionStatus.OK Then
												BaseApp.Current.EventMan.Generate(1445)
											Else
												BaseApp.Current.EventMan.Generate(1409)
											End If
											BaseApp.Current.EventMan.SilentMode = False
										End Try
									End Sub

			' Default-device SMO step. A failure returns ReTry rather than Failed, because the
			' script step on the same default device still follows.
			BAREHDefaultLibrary = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
									  Try
										  BaseApp.Current.EventMan.SilentMode = True
										  BaseApp.Current.GlobalLogger.AppendLine("Backup", enGlobalLoggerSeverity.Info, "CALL:proBackupDatabaseWithLibrary()")
										  BaseApp.Current.GlobalLogger.AppendLine("Backup")
										  If Not Me.proBackupDatabaseWithLibrary() Then
											  e.Status = enRANUActionStatus.ReTry
										  Else
											  e.Status = enRANUActionStatus.OK
										  End If
									  Catch ex As Exception
										  e.Status = enRANUActionStatus.ReTry
										  BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Critical, ex)
									  Finally
										  If e.Status = enRANUActionStatus.OK Then
											  rDlgBAR.ActionDelegate = Nothing
											  BaseApp.Current.EventMan.Generate(1435)
										  Else
											  ' On failure the default script step becomes the
											  ' next action.
											  rDlgBAR.ActionDelegate = BAREHDefaultSQLScript
										  End If
										  BaseApp.Current.EventMan.SilentMode = False
									  End Try
								  End Sub

			' The shape of the chain is fixed here, once, when the method starts. Changing
			' SetDevice while the dialog is open changes the paths the steps use, not which steps
			' exist.
			If Not String.IsNullOrEmpty(Me.SetDevice) Then

				' Custom-device script step. On failure, AskTryDefault decides between
				' AskUserAndRetry, which queues the default-device SMO step, and Failed, which
				' raises event 1409.
				BAREHCustomSQLScript = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
										   Try
											   BaseApp.Current.EventMan.SilentMode = True
											   BaseApp.Current.GlobalLogger.AppendFormatLine("Backup", enGlobalLoggerSeverity.Info, "CALL:proBackupDatabaseWithSQLScript({0})", Me.SetDevice)
											   BaseApp.Current.GlobalLogger.AppendLine("Backup")
											   If Not Me.proBackupDatabaseWithSQLScript(Me.SetDevice) Then
												   e.Status = If(Me.AskTryDefault, enRANUActionStatus.AskUserAndRetry, enRANUActionStatus.Failed)
											   Else
												   e.Status = enRANUActionStatus.OK
											   End If
										   Catch ex As Exception
											   e.Status = If(Me.AskTryDefault, enRANUActionStatus.AskUserAndRetry, enRANUActionStatus.Failed)
											   BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Critical, ex)
										   Finally
											   If e.Status = enRANUActionStatus.OK Then
												   rDlgBAR.ActionDelegate = Nothing
												   BaseApp.Current.EventMan.Generate(1425, Me.SetDevice)
											   ElseIf e.Status = enRANUActionStatus.AskUserAndRetry Then
												   rDlgBAR.ActionDelegate = BAREHDefaultLibrary
												   ' OverrideSet picks event 1429 or 1428. The folder
												   ' text and DefaultSetDevice are passed only as
												   ' message arguments; the next step uses
												   ' DefaultSetDevice without any folder.
												   BaseApp.Current.EventMan.Generate(If(Me.OverrideSet, 1429, 1428), Me.SetDevice, "C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\Backup\", Me.DefaultSetDevice)
											   Else
												   BaseApp.Current.EventMan.Generate(1409)
											   End If
											   BaseApp.Current.EventMan.SilentMode = False
										   End Try
									   End Sub

				' First real attempt when a custom device is set. On failure the status is ReTry
				' and the custom script step is queued next.
				BAREHCustomLibrary = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
										 Try
											 BaseApp.Current.EventMan.SilentMode = True
											 BaseApp.Current.GlobalLogger.AppendFormatLine("Backup", enGlobalLoggerSeverity.Info, "CALL:proBackupDatabaseWithLibrary ({0})", Me.SetDevice)
											 BaseApp.Current.GlobalLogger.AppendLine("Backup")
											 If Not Me.proBackupDatabaseWithLibrary(Me.SetDevice) Then
												 e.Status = enRANUActionStatus.ReTry
											 Else
												 e.Status = enRANUActionStatus.OK
											 End If
										 Catch ex As Exception
											 e.Status = enRANUActionStatus.ReTry
											 BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Critical, ex)
										 Finally
											 If e.Status = enRANUActionStatus.OK Then
												 rDlgBAR.ActionDelegate = Nothing
												 BaseApp.Current.EventMan.Generate(1415, Me.SetDevice)
											 Else
												 rDlgBAR.ActionDelegate = BAREHCustomSQLScript
											 End If
											 BaseApp.Current.EventMan.SilentMode = False
										 End Try
									 End Sub

				' Sets ReTry before logging the dump, so the Finally always queues the custom SMO
				' step. An exception from proFillDump is only logged and does not stop the chain.
				BAREHReTry = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
								 Try
									 e.Status = enRANUActionStatus.ReTry
									 Me.proFillDump("Backup")
								 Catch ex As Exception
									 BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Critical, ex)
								 Finally
									 If e.Status <> enRANUActionStatus.OK Then
										 rDlgBAR.ActionDelegate = BAREHCustomLibrary
									 End If
								 End Try
							 End Sub
			Else
				' The same dump step for a chain without a custom device; it always queues the
				' default SMO step.
				BAREHReTry = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
								 Try
									 e.Status = enRANUActionStatus.ReTry
									 Me.proFillDump("Backup")
								 Catch ex As Exception
									 BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Critical, ex)
								 Finally
									 If e.Status <> enRANUActionStatus.OK Then
										 rDlgBAR.ActionDelegate = BAREHDefaultLibrary
									 End If
								 End Try
							 End Sub
			End If
			' The dump step is installed as the first action before the dialog is shown modally.
			' The value returned is read from the dialog only after ShowDialog returns.
			rDlgBAR.ActionDelegate = BAREHReTry
			rDlgBAR.ShowDialog()
			Return rDlgBAR.LastStatus
		End Function

		''' <summary>
		''' Mirrors BackupDatabase for restores, using the restore routines and their own event
		''' numbers. Success messages carry SetNumber, which a restore step may have filled in from
		''' the backup header when it was zero or less on entry.
		''' </summary>
		Public Function RestoreDatabase() As enRANUActionStatus
			Dim rDlgBAR As New frmBackupRestoreProgress()
			Dim BAREHReTry As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
			Dim BAREHCustomLibrary As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
			Dim BAREHCustomSQLScript As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
			Dim BAREHDefaultLibrary As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
			Dim BAREHDefaultSQLScript As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing

			BAREHDefaultSQLScript = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
										Try
											BaseApp.Current.EventMan.SilentMode = True
											BaseApp.Current.GlobalLogger.AppendLine("Restore", enGlobalLoggerSeverity.Info, "CALL:proRestoreDatabaseWithSQLScript()")
											BaseApp.Current.GlobalLogger.AppendLine("Restore")
											If Not Me.proRestoreDatabaseWithSQLScript() Then
												e.Status = enRANUActionStatus.Failed
											Else
												e.Status = enRANUActionStatus.OK
											End If
										Catch ex As Exception
											e.Status = enRANUActionStatus.Failed
											BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Critical, ex)
										Finally
											rDlgBAR.ActionDelegate = Nothing
											If e.Status = enRANUActionStatus.OK Then
												' SetNumber is read after the restore, so the
												' message shows the set actually restored, including
												' one chosen automatically.
												BaseApp.Current.EventMan.Generate(1545, Me.SetNumber.ToString())
											Else
												BaseApp.Current.EventMan.Generate(1509)
											End If
											BaseApp.Current.EventMan.SilentMode = False
										End Try
									End Sub

			BAREHDefaultLibrary = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
									  Try
										  BaseApp.Current.EventMan.SilentMode = True
										  BaseApp.Current.GlobalLogger.AppendLine("Restore", enGlobalLoggerSeverity.Info, "CALL:proRestoreDatabaseWithLibrary()")
										  BaseApp.Current.GlobalLogger.AppendLine("Restore")
										  If Not Me.proRestoreDatabaseWithLibrary() Then
											  e.Status = enRANUActionStatus.ReTry
										  Else
											  e.Status = enRANUActionStatus.OK
										  End If
									  Catch ex As Exception
										  e.Status = enRANUActionStatus.ReTry
										  BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Critical, ex)
									  Finally
										  If e.Status = enRANUActionStatus.OK Then
											  rDlgBAR.ActionDelegate = Nothing
											  ' The default-device SMO restore reports its success
											  ' with the set number it used.
											  BaseApp.Current.EventMan.Generate(1535, Me.SetNumber.ToString())
										  Else
											  rDlgBAR.ActionDelegate = BAREHDefaultSQLScript
										  End If
										  BaseApp.Current.EventMan.SilentMode = False
									  End Try
								  End Sub

			If Not String.IsNullOrEmpty(Me.SetDevice) Then

				BAREHCustomSQLScript = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
										   Try
											   BaseApp.Current.EventMan.SilentMode = True
											   BaseApp.Current.GlobalLogger.AppendFormatLine("Restore", enGlobalLoggerSeverity.Info, "CALL:proRestoreDatabaseWithSQLScript({0})", Me.SetDevice)
											   BaseApp.Current.GlobalLogger.AppendLine("Restore")
											   If Not Me.proRestoreDatabaseWithSQLScript(Me.SetDevice) Then
												   ' When the restore from SetDevice fails,
												   ' AskTryDefault decides whether the chain moves to
												   ' the default device or stops with Failed.
												   e.Status = If(Me.AskTryDefault, enRANUActionStatus.AskUserAndRetry, enRANUActionStatus.Failed)
											   Else
												   e.Status = enRANUActionStatus.OK
											   End If
										   Catch ex As Exception
											   e.Status = If(Me.AskTryDefault, enRANUActionStatus.AskUserAndRetry, enRANUActionStatus.Failed)
											   BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Critical, ex)
										   Finally
											   If e.Status = enRANUActionStatus.OK Then
												   rDlgBAR.ActionDelegate = Nothing
												   BaseApp.Current.EventMan.Generate(1425, Me.SetDevice, Me.SetNumber.ToString())
											   ElseIf e.Status = enRANUActionStatus.AskUserAndRetry Then
												   rDlgBAR.ActionDelegate = BAREHDefaultLibrary
												   ' The fallback message carries SetDevice, the set
												   ' number, a folder text and DefaultSetDevice, in
												   ' that order.
												   BaseApp.Current.EventMan.Generate(1528, Me.SetDevice, Me.SetNumber.ToString(), "C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\Backup\", Me.DefaultSetDevice)
											   Else
												   BaseApp.Current.EventMan.Generate(1509)
											   End If
											   BaseApp.Current.EventMan.SilentMode = False
										   End Try
									   End Sub

				BAREHCustomLibrary = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
										 Try
											 BaseApp.Current.EventMan.SilentMode = True
											 BaseApp.Current.GlobalLogger.AppendFormatLine("Restore", enGlobalLoggerSeverity.Info, "CALL:proRestoreDatabaseWithLibrary ({0})", Me.SetDevice)
											 BaseApp.Current.GlobalLogger.AppendLine("Restore")
											 ' First real restore attempt from the custom device;
											 ' on failure the custom script step is queued.
											 If Not Me.proRestoreDatabaseWithLibrary(Me.SetDevice) Then
												 e.Status = enRANUActionStatus.ReTry
											 Else
												 e.Status = enRANUActionStatus.OK
											 End If
										 Catch ex As Exception
											 e.Status = enRANUActionStatus.ReTry
											 BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Critical, ex)
										 Finally
											 If e.Status = enRANUActionStatus.OK Then
												 rDlgBAR.ActionDelegate = Nothing
												 BaseApp.Current.EventMan.Generate(1515, Me.SetDevice, Me.SetNumber.ToString())
											 Else
												 rDlgBAR.ActionDelegate = BAREHCustomSQLScript
											 End If
											 BaseApp.Current.EventMan.SilentMode = False
										 End Try
									 End Sub

				' Restore dump step: always sets ReTry, logs the settings and current sets, and
				' queues the custom SMO step.
				BAREHReTry = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
								 Try
									 e.Status = enRANUActionStatus.ReTry
									 Me.proFillDump("Restore")
								 Catch ex As Exception
									 BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Critical, ex)
								 Finally
									 If e.Status <> enRANUActionStatus.OK Then
										 rDlgBAR.ActionDelegate = BAREHCustomLibrary
									 End If
								 End Try
							 End Sub
			Else
				' The same dump step for a chain without a custom device; it queues the default
				' SMO restore.
				BAREHReTry = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
								 Try
									 e.Status = enRANUActionStatus.ReTry
									 Me.proFillDump("Restore")
								 Catch ex As Exception
									 BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Critical, ex)
								 Finally
									 If e.Status <> enRANUActionStatus.OK Then
										 rDlgBAR.ActionDelegate = BAREHDefaultLibrary
									 End If
								 End Try
							 End Sub
			End If
			rDlgBAR.ActionDelegate = BAREHReTry
			' SetRestoreResources is called on the dialog before it is shown; the backup path does
			' not call it.
			rDlgBAR.SetRestoreResources()
			rDlgBAR.ShowDialog()
			Return rDlgBAR.LastStatus
		End Function

		''' <summary>
		''' Convenience overload with throwIfError True, so any error reaches the caller.
		''' </summary>
		Public Function BackupDatabaseWithCopy(ByVal sDestinationFileName As String) As Boolean
			Return Me.BackupDatabaseWithCopy(sDestinationFileName, True)
		End Function

		''' <summary>
		''' Backs up by detaching the database and copying its .mdf file, optionally into a zip,
		''' instead of running BACKUP. Nothing here attaches the database again afterwards. The When
		''' filter turns errors into False only when throwIfError is False; otherwise they propagate
		''' unchanged.
		''' </summary>
		Public Function BackupDatabaseWithCopy(ByVal sDestinationFileName As String, ByVal throwIfError As Boolean) As Boolean
			Dim rReturn As Boolean = False
			Try
				Dim cConnectionManager As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
				' The physical file is taken from AttachDBFilename in the connection string
				' builder. If that value is empty, the method still detaches, copies nothing and
				' returns True; the same holds for an empty destination.
				Dim sAttachDBFilename As String = CType(cConnectionManager.MyConnection, SqlConnectionStringBuilder).AttachDBFilename

				' The server must release the file before it can be read, so a failed detach stops
				' the backup. DetachDatabase itself either returns True or throws.
				If Not DetachDatabase() Then
					Throw New Exception(BaseApp.GetStringFormat("Il backup non può essere eseguito poiché non è stato possibile disattivare il database {0}", sAttachDBFilename))
				End If

				If Not String.IsNullOrEmpty(sAttachDBFilename) AndAlso Not String.IsNullOrEmpty(sDestinationFileName) Then
					' The archive entry is named after the default database name plus .mdf, not
					' after the real file. RestoreDatabaseCopy looks for exactly this entry name.
					Dim sFileName As String = String.Concat(cConnectionManager.DefaultDatabaseName, ".mdf")
					Dim sDescription As String = SetDescription
					If String.IsNullOrEmpty(sDescription) Then
						sDescription = BaseApp.GetStringFormat("Backup database {0} in data {1}", sFileName, Now.ToLongDateString)
					End If
					Dim sRealAttachDBFilename As String = sAttachDBFilename
					' The |DataDirectory| token is replaced by the application's folder, so
					' |DataDirectory|\App.mdf becomes App.mdf next to the executable.
					If sAttachDBFilename.StartsWith("|DataDirectory|") Then
						sRealAttachDBFilename = sAttachDBFilename.Replace("|DataDirectory|", My.Application.Info.DirectoryPath)
					End If
					' The .zip test ignores case, so Backup.ZIP is zipped too; any other name gets
					' a plain file copy.
					If sDestinationFileName.ToLowerInvariant.EndsWith(".zip") Then
						' Eseguo un backup "zippato"
						Using zs As New ZipOutputStream(File.Create(sDestinationFileName))

							zs.SetLevel(6)                            ' 0-9, 9 being the highest compression level
							' The backup description becomes the archive comment.
							zs.SetComment(sDescription)

							Dim fsr As FileStream = File.OpenRead(sRealAttachDBFilename)

							' The whole database file is read into one array, so memory use during
							' the backup matches the size of the .mdf.
							Dim arrbtContent As Byte() = New Byte((fsr.Length) - 1) {}
							fsr.Read(arrbtContent, 0, arrbtContent.Length)
							Dim oEntry As New ZipEntry(sFileName)
							' The entry size is set before PutNextEntry so that the entry header
							' records it.
							oEntry.Size = fsr.Length
							fsr.Close()

							zs.PutNextEntry(oEntry)
							zs.Write(arrbtContent, 0, arrbtContent.Length)

							zs.Finish()
							zs.Close()

						End Using
					Else
						' File.Copy without the overwrite flag throws if the destination already
						' exists, so each plain copy needs a new file name.
						File.Copy(sRealAttachDBFilename, sDestinationFileName)
					End If
				End If
				rReturn = True
			Catch ex As Exception When Not throwIfError
				rReturn = False
			End Try
			Return rReturn
		End Function

		''' <summary>
		''' Convenience overload with throwIfError True.
		''' </summary>
		Public Function RestoreDatabaseCopy(ByVal sSourceFileName As String) As Boolean
			Return Me.RestoreDatabaseCopy(sSourceFileName, True)
		End Function

		''' <summary>
		''' Reverse of BackupDatabaseWithCopy: detaches the database, then writes the .mdf at the
		''' attach path from a plain copy or from a zip entry. It uses the same When filter for
		''' errors.
		''' </summary>
		Public Function RestoreDatabaseCopy(ByVal sSourceFileName As String, ByVal throwIfError As Boolean) As Boolean
			Dim rReturn As Boolean = False
			Try
				Dim cConnectionManager As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
				Dim sAttachDBFilename As String = CType(cConnectionManager.MyConnection, SqlConnectionStringBuilder).AttachDBFilename

				If Not DetachDatabase() Then
					Throw New Exception(BaseApp.GetStringFormat("Il ripristino non può essere eseguito poiché non è stato possibile disattivare il database {0}", sAttachDBFilename))
				End If

				If Not String.IsNullOrEmpty(sAttachDBFilename) AndAlso Not String.IsNullOrEmpty(sSourceFileName) Then
					Dim sFileName As String = String.Concat(cConnectionManager.DefaultDatabaseName, ".mdf")
					Dim sDescription As String = SetDescription
					If String.IsNullOrEmpty(sDescription) Then
						sDescription = BaseApp.GetStringFormat("Ripristino database {0} in data {1}", sFileName, Now.ToLongDateString)
					End If
					Dim sRealAttachDBFilename As String = sAttachDBFilename
					If sAttachDBFilename.StartsWith("|DataDirectory|") Then
						sRealAttachDBFilename = sAttachDBFilename.Replace("|DataDirectory|", My.Application.Info.DirectoryPath)
					End If
					' A source ending in .zip in any letter case is read as an archive. Only a
					' file entry whose name equals the default database name plus .mdf exactly is
					' extracted.
					If sSourceFileName.ToLowerInvariant.EndsWith(".zip") Then
						Dim bOK As Boolean = False
						Using zs As New ZipInputStream(File.OpenRead(sSourceFileName))
							Dim bt As Integer = 1
							Const BUFFER_SIZE As Integer = 10000
							Dim bufferData As Byte() = New Byte(BUFFER_SIZE - 1) {}

							Dim theEntry As ZipEntry = zs.GetNextEntry
							Do While theEntry IsNot Nothing
								If theEntry.IsFile AndAlso theEntry.Name = sFileName Then
									' Use a fixed file
									Dim fs As FileStream = File.Create(sRealAttachDBFilename)
									' File.Create truncates any file already at the attach path.
									' The entry is then streamed in chunks of 10000 bytes until
									' Read returns 0 at the end of the entry.
									bt = zs.Read(bufferData, 0, BUFFER_SIZE)
									Do While bt > 0
										fs.Write(bufferData, 0, bt)
										bt = zs.Read(bufferData, 0, BUFFER_SIZE)
									Loop
									fs.Close()
									fs.Dispose()
									bOK = True
									' Clearing theEntry ends the loop at the first match, so later
									' entries with the same name are never read.
									theEntry = Nothing
								Else
									' Get the next entry in the zip file
									theEntry = zs.GetNextEntry()
								End If

							Loop
						End Using
						' An archive without the expected entry raises FileNotFoundException
						' naming that entry. throwIfError then decides whether it propagates or
						' becomes False.
						If Not bOK Then
							Throw New FileNotFoundException(BaseApp.GetStringFormat("Il file zip del backup non contiene il file {0}", sFileName), sFileName)
						End If
					Else
						File.Copy(sSourceFileName, sRealAttachDBFilename)
					End If
				End If
				rReturn = True
			Catch ex As Exception When Not throwIfError
				rReturn = False
			End Try
			Return rReturn
		End Function

		''' <summary>
		''' Reads the sets of DefaultSetDevice and throws on error.
		''' </summary>
		Public Function GetBackupContent() As DataTable
			Return Me.GetBackupContent(String.Empty, True)
		End Function

		Public Function GetBackupContent(ByVal sFileName As String) As DataTable
			Return Me.GetBackupContent(sFileName, True)
		End Function

		''' <summary>
		''' Returns the RESTORE HEADERONLY result, one row per backup set on the device, with the
		''' table named HeaderBackupSet. With throwIfError False, any failure gives Nothing instead
		''' of an exception.
		''' </summary>
		Public Function GetBackupContent(ByVal sFileName As String, ByVal throwIfError As Boolean) As DataTable
			Dim dt As DataTable = Nothing
			Try
				' Single quotes are doubled because the path is placed inside an N'...' literal
				' rather than passed as a parameter: O'Brien.bak becomes O''Brien.bak. An empty
				' name means DefaultSetDevice.
				Dim sSetDevice As String = If(String.IsNullOrEmpty(sFileName), Me.DefaultSetDevice, sFileName.Replace("'", "''"))
				Dim sSQL As String = String.Format("RESTORE HEADERONLY FROM DISK = N'{0}';", sSetDevice)
				Dim sConnectionString As String = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("RESTORE HEADERONLY").ConnectionString
				Using oSqlConnection As New SqlConnection(sConnectionString)
					oSqlConnection.Open()
					Using adpCurrent As New SqlDataAdapter(sSQL, oSqlConnection)
						dt = New System.Data.DataTable("HeaderBackupSet")
						adpCurrent.Fill(dt)
					End Using
					oSqlConnection.Close()
				End Using
			Catch ex As Exception When Not throwIfError
				dt = Nothing
			End Try
			Return dt
		End Function

		''' <summary>
		''' Older SMO backup marked Obsolete. It always takes a full backup with a set name and
		''' description built from the database name and PublicName, and ignores the Set*
		''' properties. On any failure it raises an event with the exception and rethrows.
		''' </summary>
		<Obsolete()> Public Function DeprecatedBackupDatabase(ByVal sDestinationFileName As String) As Boolean
			Dim sql As String = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("Backup Database").ConnectionString
			Try

				'Optimization tip:  if you only open your connection once per session instead of opening a new connection in every individual function that connects to your database, 
				'then you can save yourself some code and save yourself the trouble of entrusting the GC to clean up the Connection due to a missing .Close() or .Dispose. 
				Using cn As New SqlConnection(sql)
					cn.Open()
					Dim dbName As String = cn.Database.ToString()
					Dim oServerConnection As New ServerConnection(cn)
					Dim oServer As New Server(oServerConnection)


					'Get the database name from the connection string.  
					'If you need to change the connection to connect to another database, close your connection and open a new connection. 
					'Do NOT use cn.ChangeDatabase("DatabaseName"). 

					Try
						' KillAllProcesses ends the sessions on the database; a failure here is
						' ignored and the backup continues.
						oServer.KillAllProcesses(dbName)
					Catch exc As Exception
						'Ignore!
					End Try

					'ALWAYS "send to file" and Not "Send to tape":
					Console.WriteLine(oServer.InstanceName.ToString())

					Dim bdi As New BackupDeviceItem(sDestinationFileName, DeviceType.File)

					Dim bkp As New Backup()
					bkp.Devices.Add(bdi)
					bkp.Action = BackupActionType.Database
					' The description and set name are fixed text around the connection's database
					' name, so repeated backups to one file all carry the same set name.
					bkp.BackupSetDescription = "Backup " & App.BaseApp.Current.PublicName & "(" & dbName & ")"
					bkp.BackupSetName = dbName & "BackupSet"
					bkp.Database = dbName
					bkp.LogTruncation = BackupTruncateLogType.Truncate

					bkp.SqlBackup(oServer)
					Console.WriteLine("Backup completato.")
				End Using
				Return True
			Catch ex As Exception
				App.BaseApp.Current.EventMan.Generate("Eccezione in clRANU.Backupdatabase", ex)
				Throw
			End Try
		End Function

		''' <summary>
		''' Older SMO restore marked Obsolete. It restores the file over the connection's database
		''' with REPLACE and recovery, without setting FileNumber, and on any failure it raises an
		''' event and rethrows.
		''' </summary>
		<Obsolete()> Public Function DeprecatedRestoreDatabase(ByVal sSourceFileName As String) As Boolean
			Dim sql As String = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("Restore Database").ConnectionString
			Try
				Using cn As New SqlConnection(sql)
					cn.Open()
					Dim dbName As String = cn.Database.ToString()
					' The connection moves to master before the kill, so it is not one of the
					' sessions on the database being replaced.
					cn.ChangeDatabase("master")
					Dim oServerConnection As New ServerConnection(cn)
					Dim oServer As New Server(oServerConnection)

					Try
						oServer.KillAllProcesses(dbName)
					Catch exc As Exception
						'Ignore!
					End Try

					Console.WriteLine(oServer.InstanceName.ToString())

					Dim bdi As New BackupDeviceItem(sSourceFileName, DeviceType.File)

					Dim rst As New Restore()
					rst.Devices.Add(bdi)
					' NoRecovery False leaves the database recovered and usable after the restore;
					' ReplaceDatabase True allows it to overwrite the existing database.
					rst.NoRecovery = False
					rst.ReplaceDatabase = True
					rst.Database = dbName

					rst.SqlRestore(oServer)
					Console.WriteLine("Ripristino completato.")
				End Using
				Return True
			Catch ex As Exception
				App.BaseApp.Current.EventMan.Generate("Eccezione in clRANU.RestoreDatabase", ex)
				Throw
			End Try
		End Function

		''' <summary>
		''' With an empty file name the worker backs up to DefaultSetDevice; throwIfError True lets
		''' the chain's Catch see the error.
		''' </summary>
		Protected Function proBackupDatabaseWithLibrary() As Boolean
			Return Me.proBackupDatabaseWithLibrary(String.Empty, True)
		End Function

		Protected Function proBackupDatabaseWithLibrary(ByVal sDestinationFileName As String) As Boolean
			Return Me.proBackupDatabaseWithLibrary(sDestinationFileName, True)
		End Function

		''' <summary>
		''' SMO backup step used by the handler chain. It logs server details, ends the sessions on
		''' the database, then runs a full backup to the chosen file with the configured set name
		''' and description. It returns True on success; with throwIfError True, which both shorter
		''' overloads pass, errors reach the caller.
		''' </summary>
		Protected Function proBackupDatabaseWithLibrary(ByVal sDestinationFileName As String, ByVal throwIfError As Boolean) As Boolean
			Dim rReturn As Boolean = False
			Try
				Dim sql As String = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("proBackupDatabaseWithLibrary").ConnectionString

				'Optimization tip:  if you only open your connection once per session instead of opening a new connection in every individual function that connects to your database, 
				'then you can save yourself some code and save yourself the trouble of entrusting the GC to clean up the Connection due to a missing .Close() or .Dispose. 
				Using cn As New SqlConnection(sql)
					cn.Open()
					' The database to back up is whatever database the connection opened, not a
					' name taken from the Set* properties.
					Dim dbName As String = cn.Database.ToString()
					Dim oServerConnection As New ServerConnection(cn)
					Dim oServer As New Server(oServerConnection)


					'Get the database name from the connection string.  
					'If you need to change the connection to connect to another database, close your connection and open a new connection. 
					'Do NOT use cn.ChangeDatabase("DatabaseName"). 
					Try

						Dim oLoggerInfoDictionary As New Dictionary(Of Object, Object)(8)

						App.BaseApp.Current.GlobalLogger.AppendLine("Backup", enGlobalLoggerSeverity.Info, "_______ Library _______")

						oLoggerInfoDictionary.Add("Connection.DatabaseName", dbName)

						Try
							' BackupDirectory and ErrorLogPath are read inside their own Try
							' because reading them can fail. The exception text is stored in their
							' place, so the remaining details are still logged.
							oLoggerInfoDictionary.Add("Server.BackupDirectory", oServer.BackupDirectory)
							oLoggerInfoDictionary.Add("Server.ErrorLogPath", oServer.ErrorLogPath)
						Catch ex As Exception
							oLoggerInfoDictionary.Add("Server.BackupDirectory", String.Concat("<exception: ", ex.Message, ">"))
							oLoggerInfoDictionary.Add("Server.ErrorLogPath", String.Concat("<exception: ", ex.Message, ">"))
						End Try
						oLoggerInfoDictionary.Add("Server.Version", oServer.Version.ToString())
						oLoggerInfoDictionary.Add("Server.InstanceName", oServer.InstanceName)
						oLoggerInfoDictionary.Add("Server.Edition", oServer.Edition)

						App.BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Info, oLoggerInfoDictionary)
						App.BaseApp.Current.GlobalLogger.AppendLine("Backup")

						' Errors while logging or ending sessions are logged as warnings and do
						' not stop the backup.
						oServer.KillAllProcesses(dbName)
					Catch ex As Exception
						App.BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Warning, ex)
						'Ignore!
					End Try

					'ALWAYS "send to file" and Not "Send to tape":
					Dim bdi As New BackupDeviceItem(If(String.IsNullOrEmpty(sDestinationFileName), Me.DefaultSetDevice, sDestinationFileName), DeviceType.File)

					' The device is the given file or DefaultSetDevice when empty. The set name
					' falls back to DefaultSetName; the description is used as set, even when
					' empty.
					Dim bkp As New Backup()
					bkp.Devices.Add(bdi)
					bkp.Action = BackupActionType.Database
					bkp.BackupSetDescription = Me.SetDescription
					bkp.BackupSetName = If(String.IsNullOrEmpty(Me.SetName), Me.DefaultSetName, Me.SetName)
					bkp.Database = dbName
					bkp.LogTruncation = BackupTruncateLogType.Truncate
					' Initialize True makes SMO overwrite the sets already on the device;
					' otherwise the new set is appended after them.
					If Me.OverrideSet Then
						bkp.Initialize = True
					End If

					' These events feed server messages and progress into proFillError while
					' SqlBackup runs, which it does synchronously on this thread before returning.
					AddHandler bkp.Complete, New ServerMessageEventHandler(AddressOf BackupRestoreBase_Complete)
					AddHandler bkp.Information, New ServerMessageEventHandler(AddressOf BackupRestoreBase_Information)
					AddHandler bkp.PercentComplete, New PercentCompleteEventHandler(AddressOf BackupRestoreBase_PercentComplete)

					bkp.SqlBackup(oServer)

					' RemoveHandler with a new delegate to the same method on the same instance
					' removes the earlier one, because delegates compare equal by target and
					' method.
					RemoveHandler bkp.Complete, New ServerMessageEventHandler(AddressOf BackupRestoreBase_Complete)
					RemoveHandler bkp.Information, New ServerMessageEventHandler(AddressOf BackupRestoreBase_Information)
					RemoveHandler bkp.PercentComplete, New PercentCompleteEventHandler(AddressOf BackupRestoreBase_PercentComplete)

				End Using
				rReturn = True
			Catch ex As Exception When Not throwIfError
				rReturn = False
			End Try
			Return rReturn
		End Function

		''' <summary>
		''' With an empty file name the worker backs up to DefaultSetDevice and throws on error.
		''' </summary>
		Protected Function proBackupDatabaseWithSQLScript() As Boolean
			Return Me.proBackupDatabaseWithSQLScript(String.Empty, True)
		End Function

		Protected Function proBackupDatabaseWithSQLScript(ByVal sDestinationFileName As String) As Boolean
			Return Me.proBackupDatabaseWithSQLScript(sDestinationFileName, True)
		End Function

		''' <summary>
		''' Script backup step. It runs BACKUP DATABASE on the connection's own database, with the
		''' database and the file passed as parameters. Server information messages arrive through
		''' Connection_InfoMessage while the command runs.
		''' </summary>
		Protected Function proBackupDatabaseWithSQLScript(ByVal sDestinationFileName As String, ByVal throwIfError As Boolean) As Boolean
			Dim rReturn As Boolean = False
			Try

				Dim sConnectionString As String = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("proBackupDatabaseWithSQLScript").ConnectionString
				Using cConnection As New SqlConnection(sConnectionString)
					' The handler is attached before Open, so messages from the whole session
					' reach the log.
					AddHandler cConnection.InfoMessage, New SqlInfoMessageEventHandler(AddressOf Connection_InfoMessage)

					cConnection.Open()

					Dim sFileName As String = If(String.IsNullOrEmpty(sDestinationFileName), Me.DefaultSetDevice, sDestinationFileName)
					Dim sSetName As String = If(String.IsNullOrEmpty(Me.SetName), Me.DefaultSetName, Me.SetName)

					' BACKUP accepts variables for the database name and the disk device, so both
					' are bound as parameters instead of being pasted into the statement text.
					Dim sSQL As String = "BACKUP DATABASE @DatabaseName TO DISK = @FileName "
					' http://msdn.microsoft.com/en-us/library/ms190244.aspx
					If Me.OverrideSet Then
						' FORMAT writes a new media header and drops every set already on the
						' file; NOINIT appends the new set after the existing ones.
						sSQL &= " WITH FORMAT "
					Else
						sSQL &= " WITH NOINIT "
					End If
					' sSetName always has a value here because DefaultSetName is never empty, so
					' the NAME clause is added every time.
					If Not String.IsNullOrEmpty(sSetName) Then
						sSQL &= " , NAME = @CurrentSetName "
					End If
					If Not String.IsNullOrEmpty(Me.SetDescription) Then
						sSQL &= " , DESCRIPTION = @SetDescription "
					End If
					' With OverrideSet False and no description the text is: BACKUP DATABASE
					' @DatabaseName TO DISK = @FileName  WITH NOINIT  , NAME = @CurrentSetName ;
					sSQL &= ";"

					Dim nRowsAffected As Integer = -1

					Using oCommand As New SqlCommand(sSQL, cConnection)
						' A timeout of 0 removes the time limit, since a full backup can run much
						' longer than the default 30 seconds.
						oCommand.CommandTimeout = 0

						oCommand.Parameters.Add("@DatabaseName", SqlDbType.NVarChar)
						oCommand.Parameters("@DatabaseName").Value = cConnection.Database.ToString()

						oCommand.Parameters.Add("@FileName", SqlDbType.NVarChar)
						oCommand.Parameters("@FileName").Value = sFileName

						If Not String.IsNullOrEmpty(sSetName) Then
							oCommand.Parameters.Add("@CurrentSetName", SqlDbType.NVarChar)
							oCommand.Parameters("@CurrentSetName").Value = sSetName
						End If

						If Not String.IsNullOrEmpty(Me.SetDescription) Then
							oCommand.Parameters.Add("@SetDescription", SqlDbType.NVarChar)
							oCommand.Parameters("@SetDescription").Value = Me.SetDescription
						End If

						' The command is logged before it runs, so a statement that fails still
						' appears in the log.
						App.BaseApp.Current.GlobalLogger.[Append]("Backup", enGlobalLoggerSeverity.Info, oCommand)
						App.BaseApp.Current.GlobalLogger.AppendLine("Backup")

						nRowsAffected = oCommand.ExecuteNonQuery()

					End Using

					RemoveHandler cConnection.InfoMessage, New SqlInfoMessageEventHandler(AddressOf Connection_InfoMessage)

					cConnection.Close()

					rReturn = True

					' The value returned by ExecuteNonQuery is logged only; the success of the
					' step depends on the absence of an exception.
					App.BaseApp.Current.GlobalLogger.AppendFormatLine("Backup", enGlobalLoggerSeverity.Info, "ExecuteNonQuery returned {0}", nRowsAffected)
					App.BaseApp.Current.GlobalLogger.AppendLine("Backup")

				End Using
				rReturn = True
			Catch ex As Exception When Not throwIfError
				rReturn = False
			End Try
			Return rReturn
		End Function

		''' <summary>
		''' With an empty file name the worker restores from DefaultSetDevice and throws on error.
		''' </summary>
		Protected Function proRestoreDatabaseWithLibrary() As Boolean
			Return Me.proRestoreDatabaseWithLibrary(String.Empty, True)
		End Function

		Protected Function proRestoreDatabaseWithLibrary(ByVal sSourceFileName As String) As Boolean
			Return Me.proRestoreDatabaseWithLibrary(sSourceFileName, True)
		End Function

		''' <summary>
		''' SMO restore step used by the chain. It logs server details, moves to master and ends the
		''' sessions on the database, chooses the set number, then restores from the device with
		''' REPLACE and recovery.
		''' </summary>
		Protected Function proRestoreDatabaseWithLibrary(ByVal sSourceFileName As String, ByVal throwIfError As Boolean) As Boolean

			Dim rReturn As Boolean = False
			Try

				Dim sConnectionString As String = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("proRestoreDatabaseWithLibrary").ConnectionString
				Using cConnection As New SqlConnection(sConnectionString)
					cConnection.Open()

					' Works on a local copy; the property is updated only when a number is read
					' from the header.
					Dim nSetNumber As Integer = Me.SetNumber

					Dim sDatabaseName As String = cConnection.Database.ToString
					Dim sqlServerConnection As New ServerConnection(cConnection)
					Dim oServer As New Server(sqlServerConnection)


					'Get the database name from the connection string.  
					'If you need to change the connection to connect to another database, close your connection and open a new connection. 
					'Do NOT use cn.ChangeDatabase("DatabaseName"). 
					Try

						Dim oLoggerInfoDictionary As New Dictionary(Of Object, Object)(8)

						App.BaseApp.Current.GlobalLogger.AppendLine("Restore", enGlobalLoggerSeverity.Info, "_______ Library _______")

						oLoggerInfoDictionary.Add("Connection.DatabaseName", sDatabaseName)

						Try
							oLoggerInfoDictionary.Add("Server.BackupDirectory", oServer.BackupDirectory)
							oLoggerInfoDictionary.Add("Server.ErrorLogPath", oServer.ErrorLogPath)
						Catch ex As Exception
							oLoggerInfoDictionary.Add("Server.BackupDirectory", String.Concat("<exception: ", ex.Message, ">"))
							oLoggerInfoDictionary.Add("Server.ErrorLogPath", String.Concat("<exception: ", ex.Message, ">"))
						End Try
						oLoggerInfoDictionary.Add("Server.Version", oServer.Version.ToString())
						oLoggerInfoDictionary.Add("Server.InstanceName", oServer.InstanceName)
						oLoggerInfoDictionary.Add("Server.Edition", oServer.Edition)

						App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Info, oLoggerInfoDictionary)
						App.BaseApp.Current.GlobalLogger.AppendLine("Restore")

						' Moving to master before the kill keeps this connection out of the
						' sessions on the database, so the restore can take exclusive use of it.
						cConnection.ChangeDatabase("master")
						oServer.KillAllProcesses(sDatabaseName)

					Catch ex As Exception
						App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Warning, ex)
						'Ignore!
					End Try

					Dim bdi As New BackupDeviceItem(If(String.IsNullOrEmpty(sSourceFileName), Me.DefaultSetDevice, sSourceFileName), DeviceType.File)

					Dim rst As New Restore()
					rst.Devices.Add(bdi)
					rst.NoRecovery = False
					rst.ReplaceDatabase = True
					rst.Database = sDatabaseName

					AddHandler rst.Complete, New ServerMessageEventHandler(AddressOf BackupRestoreBase_Complete)
					AddHandler rst.Information, New ServerMessageEventHandler(AddressOf BackupRestoreBase_Information)
					AddHandler rst.PercentComplete, New PercentCompleteEventHandler(AddressOf BackupRestoreBase_PercentComplete)

					' With no set chosen, the number of header rows is taken, which is the
					' position of the last set when sets are numbered from 1: a device holding
					' three sets gives FileNumber 3. An empty header or a read error falls back to
					' set 1 with a warning.
					If nSetNumber <= 0 Then
						Dim dtHeaderBackupSet As System.Data.DataTable = Nothing
						Try
							dtHeaderBackupSet = rst.ReadBackupHeader(oServer)
							If dtHeaderBackupSet IsNot Nothing Then
								If dtHeaderBackupSet.Rows.Count > 0 Then
									nSetNumber = dtHeaderBackupSet.Rows.Count
									Me.SetNumber = nSetNumber
									App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Info, dtHeaderBackupSet)
									App.BaseApp.Current.GlobalLogger.AppendFormatLine("Restore", enGlobalLoggerSeverity.Info, "Selected set: {0}", Me.SetNumber)
									App.BaseApp.Current.GlobalLogger.AppendLine("Restore")
								End If
							End If
						Catch ex As Exception
							App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Warning, ex)
						Finally
							If nSetNumber <= 0 Then
								nSetNumber = 1
								App.BaseApp.Current.GlobalLogger.AppendLine("Restore", enGlobalLoggerSeverity.Warning, "Warning! Set number is now 1 by default!")
							End If
						End Try
					End If
					' FileNumber selects which set on the device is restored.
					rst.FileNumber = nSetNumber
					rst.SqlRestore(oServer)

					RemoveHandler rst.Complete, New ServerMessageEventHandler(AddressOf BackupRestoreBase_Complete)
					RemoveHandler rst.Information, New ServerMessageEventHandler(AddressOf BackupRestoreBase_Information)
					RemoveHandler rst.PercentComplete, New PercentCompleteEventHandler(AddressOf BackupRestoreBase_PercentComplete)
				End Using
				rReturn = True
			Catch ex As Exception When Not throwIfError
				rReturn = False
			End Try
			Return rReturn

		End Function

		Protected Function proRestoreDatabaseWithSQLScript() As Boolean
			Return Me.proRestoreDatabaseWithSQLScript(String.Empty, True)
		End Function

		Protected Function proRestoreDatabaseWithSQLScript(ByVal sSourceFileName As String) As Boolean
			Return Me.proRestoreDatabaseWithSQLScript(sSourceFileName, True)
		End Function

		''' <summary>
		''' Script restore step. It switches the session to master, takes the database offline to
		''' drop the other sessions, runs RESTORE with REPLACE and RECOVERY, and then brings the
		''' database online again if this method took it offline. With throwIfError True, a restore
		''' error is held until the online statement has run and is then rethrown.
		''' </summary>
		Protected Function proRestoreDatabaseWithSQLScript(ByVal sSourceFileName As String, ByVal throwIfError As Boolean) As Boolean

			Dim rReturn As Boolean = False
			Try

				Dim sConnectionString As String = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("proRestoreDatabaseWithSQLScript").ConnectionString
				Dim sOnLine As String = String.Empty
				Dim oException As Exception = Nothing


				Using cConnection As New SqlConnection(sConnectionString)
					AddHandler cConnection.InfoMessage, New SqlInfoMessageEventHandler(AddressOf Connection_InfoMessage)

					cConnection.Open()
					Dim sDatabaseName As String = cConnection.Database.ToString
					' Same automatic set choice as the SMO route, but the header is read through
					' GetBackupContent with a query.
					Dim nSetNumber As Integer = Me.SetNumber
					Dim sFileName As String = If(String.IsNullOrEmpty(sSourceFileName), Me.DefaultSetDevice, sSourceFileName)
					' FILE selects the set, REPLACE allows overwriting the existing database, and
					' RECOVERY leaves it usable after the restore.
					Dim sSQL As String = "RESTORE DATABASE @DatabaseName FROM DISK = @FileName " & _
					 "WITH FILE = @FileNumber, REPLACE, RECOVERY; "

					If nSetNumber <= 0 Then
						Dim dtHeaderBackupSet As System.Data.DataTable = Nothing
						Try
							' sSourceFileName is passed as given, so an empty name reads
							' DefaultSetDevice, the same device the restore will use. Any error is
							' caught below and leads to set 1.
							dtHeaderBackupSet = Me.GetBackupContent(sSourceFileName)


							If dtHeaderBackupSet IsNot Nothing Then
								If dtHeaderBackupSet.Rows.Count > 0 Then
									nSetNumber = dtHeaderBackupSet.Rows.Count
									Me.SetNumber = nSetNumber
									App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Info, dtHeaderBackupSet)
									App.BaseApp.Current.GlobalLogger.AppendFormatLine("Restore", enGlobalLoggerSeverity.Info, "Selected set: {0}", Me.SetNumber)
									App.BaseApp.Current.GlobalLogger.AppendLine("Restore")
								End If
							End If
						Catch ex As Exception
							App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Warning, ex)
						Finally
							If nSetNumber <= 0 Then
								nSetNumber = 1
								App.BaseApp.Current.GlobalLogger.AppendLine("Restore", enGlobalLoggerSeverity.Warning, "Warning! Set number is now 1 by default!")
							End If
						End Try
					End If

					Dim nRowsAffected As Integer = -1

					' USE MASTER moves this session off the database, since RESTORE cannot replace
					' a database that a session is using.
					Dim sMasterSwitchCommand As String = "USE MASTER;"
					Using oCommand As New SqlCommand(sMasterSwitchCommand, cConnection)
						App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Info, oCommand)
						App.BaseApp.Current.GlobalLogger.AppendLine("Restore")
						nRowsAffected = oCommand.ExecuteNonQuery()
					End Using

					Try
						' ROLLBACK IMMEDIATE rolls back open transactions and disconnects the
						' other sessions. A ] in the name is doubled so the bracketed identifier
						' stays valid.
						Dim sOffLineCommand As String = String.Format("ALTER DATABASE [{0}] SET OFFLINE WITH ROLLBACK IMMEDIATE;", sDatabaseName.Replace("]", "]]"))
						Using oCommand As New SqlCommand(sOffLineCommand, cConnection)
							App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Info, oCommand)
							App.BaseApp.Current.GlobalLogger.AppendLine("Restore")
							' nRowsAffected adds up the return values of every statement, only for
							' the final log line.
							nRowsAffected += oCommand.ExecuteNonQuery()
						End Using
						' sOnLine is filled only after the offline command succeeds, so the
						' Finally brings online only a database this method took offline.
						sOnLine = String.Format("ALTER DATABASE [{0}] SET ONLINE;", sDatabaseName.Replace("]", "]]"))
					Catch ex As Exception
						App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Warning, ex)
					End Try

					Try

						Using oCommand As New SqlCommand(sSQL, cConnection)
							oCommand.CommandTimeout = 0

							oCommand.Parameters.Add("@DatabaseName", SqlDbType.NVarChar)
							oCommand.Parameters("@DatabaseName").Value = sDatabaseName

							oCommand.Parameters.Add("@FileName", SqlDbType.NVarChar)
							oCommand.Parameters("@FileName").Value = sFileName

							' As SmallInt, the set number is limited to 32767.
							oCommand.Parameters.Add("@FileNumber", SqlDbType.SmallInt)
							oCommand.Parameters("@FileNumber").Value = nSetNumber

							App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Info, oCommand)
							App.BaseApp.Current.GlobalLogger.AppendLine("Restore")
							nRowsAffected += oCommand.ExecuteNonQuery()

						End Using
					Catch ex As Exception
						App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Critical, ex)
						' The error is stored rather than thrown at once, so the ONLINE statement
						' in Finally still runs before it propagates.
						If throwIfError Then
							oException = ex
						End If
					Finally
						If Not String.IsNullOrEmpty(sOnLine) Then
							Using oCommand As New SqlCommand(sOnLine, cConnection)
								App.BaseApp.Current.GlobalLogger.[Append]("Restore", enGlobalLoggerSeverity.Info, oCommand)
								App.BaseApp.Current.GlobalLogger.AppendLine("Restore")
								nRowsAffected += oCommand.ExecuteNonQuery()

							End Using
						End If
						If oException IsNot Nothing Then
							Throw oException
						Else
							rReturn = True
						End If
					End Try


					RemoveHandler cConnection.InfoMessage, New SqlInfoMessageEventHandler(AddressOf Connection_InfoMessage)

					cConnection.Close()

					App.BaseApp.Current.GlobalLogger.AppendFormatLine("Restore", enGlobalLoggerSeverity.Info, "ExecuteNonQuery returned {0}", nRowsAffected)
					App.BaseApp.Current.GlobalLogger.AppendLine("Restore")

				End Using
			Catch ex As Exception When Not throwIfError
				rReturn = False
			End Try
			Return rReturn

		End Function

		''' <summary>
		''' Writes the current settings and the list of sets already on SetDevice (or on the default
		''' device when it is empty) to the given log area. Every handler chain runs it as its first
		''' step.
		''' </summary>
		Protected Sub proFillDump(ByVal sArea As String)
			Dim cConnectionManager As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
			' SetName is logged with the same fallback the backup steps apply, so the dump shows
			' the name that would be written.
			Dim detailsDictionary As New Dictionary(Of Object, Object) From _
			   {
			   {"ConnectionString", cConnectionManager.MyConnection.ToString()},
			   {"SetDevice", Me.SetDevice},
			   {"SetName", If(String.IsNullOrEmpty(Me.SetName), Me.DefaultSetName, Me.SetName)},
			   {"SetDescription", Me.SetDescription},
			   {"OverrideSet", Me.OverrideSet},
			   {"Date", String.Concat(Now.ToLongDateString, " - ", Now.ToLongTimeString)}
			   }
			App.BaseApp.Current.GlobalLogger.AppendLine(sArea, enGlobalLoggerSeverity.Info, "_____ Info _____")
			App.BaseApp.Current.GlobalLogger.[Append](sArea, enGlobalLoggerSeverity.Info, detailsDictionary)

			Try
				' A missing or unreadable backup file, for example before the first backup, is
				' logged as "empty?" and the dump carries on.
				Dim dtContent As DataTable = Me.GetBackupContent(Me.SetDevice)
				App.BaseApp.Current.GlobalLogger.AppendLine(sArea, enGlobalLoggerSeverity.Info, "Backup file sets :")
				App.BaseApp.Current.GlobalLogger.Append(sArea, enGlobalLoggerSeverity.Info, dtContent)
			Catch ex As Exception
				App.BaseApp.Current.GlobalLogger.AppendLine(sArea, enGlobalLoggerSeverity.Info, "Backup file sets : empty?")
			Finally
				App.BaseApp.Current.GlobalLogger.AppendLine(sArea)
			End Try

		End Sub

		''' <summary>
		''' Logs one SqlError under both areas. A class 0 message is informational and is written as
		''' a single line; any higher class is written as a warning with all its fields. Nothing is
		''' logged for Nothing.
		''' </summary>
		Protected Sub proFillError(ByVal cError As SqlError)
			Dim sArea As String = "Backup;Restore"
			If cError IsNot Nothing Then
				If cError.Class = 0 Then
					App.BaseApp.Current.GlobalLogger.AppendLine(sArea, enGlobalLoggerSeverity.Info, cError.Message)
				Else
					Dim sErrorDisctionary As New Dictionary(Of Object, Object) From _
					  {
					  {"Class", cError.Class},
					  {"LineNumber", cError.LineNumber},
					  {"Message", cError.Message},
					  {"Number", cError.Number},
					  {"Procedure", cError.Procedure},
					  {"Server", cError.Server},
					  {"Source", cError.Source},
					  {"State", cError.State}
					  }
					App.BaseApp.Current.GlobalLogger.AppendLine(sArea, enGlobalLoggerSeverity.Warning, "_____ Error _____")
					App.BaseApp.Current.GlobalLogger.[Append](sArea, enGlobalLoggerSeverity.Warning, sErrorDisctionary)
					App.BaseApp.Current.GlobalLogger.AppendLine(sArea)
				End If
			End If

		End Sub

#Region " Detach and Create database "

		''' <summary>
		''' Connects to the connection's server and database, takes the database's name, then
		''' changes to master, because a database cannot be taken offline or detached through a
		''' connection that uses it. Returns True or throws.
		''' </summary>
		Public Function DetachDatabase() As Boolean

			Dim LocalDB As String = String.Empty

			Dim connString As String = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("DetachDatabase").ConnectionString
			Using connection As SqlConnection = New SqlConnection(connString)
				connection.Open()
				LocalDB = connection.Database
				connection.ChangeDatabase("master")

				' The command is created on a connection already switched to master, because the
				' offline and detach statements cannot run from inside the database they act on.
				Dim command As SqlCommand = connection.CreateCommand()
				command.CommandText = String.Format("ALTER DATABASE [{0}] SET OFFLINE WITH ROLLBACK IMMEDIATE", LocalDB.Replace("]", "]]"))

				' Taking the database offline first drops the other sessions, so sp_detach_db does
				' not fail on open connections.
				command.ExecuteNonQuery()

				' The same command object is reused with new text, and the database name goes in
				' as a parameter.
				command.CommandText = "exec sp_detach_db @dbname"
				command.Parameters.Add("@dbname", SqlDbType.NVarChar).Value = LocalDB

				command.ExecuteNonQuery()
			End Using
			Return True
		End Function

		Public Function CreateDatabase() As Boolean
			Return False
		End Function

#End Region

#Region " BackupRestoreBase Event Handlers "

		''' <summary>
		''' These handlers are attached to SMO events whose arguments are ServerMessageEventArgs.
		''' TypeOf guards each cast from the wider EventArgs parameter, and the Error carried by the
		''' message is passed to proFillError.
		''' </summary>
		Private Sub BackupRestoreBase_Complete(ByVal [sender] As Object, ByVal e As EventArgs)

			If TypeOf e Is ServerMessageEventArgs Then
				Dim sme As ServerMessageEventArgs = e
				proFillError(sme.[Error])
			End If

		End Sub

		Private Sub BackupRestoreBase_Information(ByVal [sender] As Object, ByVal e As EventArgs)
			If TypeOf e Is ServerMessageEventArgs Then
				Dim sme As ServerMessageEventArgs = e
				proFillError(sme.[Error])
			End If
		End Sub

		Private Sub BackupRestoreBase_PercentComplete(ByVal [sender] As Object, ByVal e As EventArgs)
			If TypeOf e Is PercentCompleteEventArgs Then
				' PercentCompleteEventArgs also carries an Error, which is logged the same way as
				' the other server messages.
				Dim pce As PercentCompleteEventArgs = e
				proFillError(pce.[Error])
			End If
		End Sub

#End Region

#Region " SqlConnection Event Handlers "

		''' <summary>
		''' Each SqlError in the message is logged separately through proFillError. A message
		''' without errors is logged as plain text under both areas, followed by a blank line.
		''' </summary>
		Private Sub Connection_InfoMessage(ByVal [sender] As Object, ByVal e As SqlInfoMessageEventArgs)
			If e.Errors IsNot Nothing AndAlso e.Errors.Count > 0 Then
				For Each sql_error As SqlError In e.Errors
					proFillError(sql_error)
				Next
			Else
				App.BaseApp.Current.GlobalLogger.AppendLine("Backup;Restore", enGlobalLoggerSeverity.Info, e.Message)
				App.BaseApp.Current.GlobalLogger.AppendLine("Backup;Restore")
			End If
		End Sub

#End Region

#End Region

#End Region

	End Class

End Namespace
