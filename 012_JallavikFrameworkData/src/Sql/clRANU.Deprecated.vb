' The two older SMO backup and restore methods of clRANU, as 017's other-version copy of the class holds
' them (017/src/Data/Sql/clRANU.vb, out of the build): 008's mdiMain calls them.
Imports System.Data.SqlClient
Imports Jallavik.Framework.App
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

Namespace Sql

	Partial Public Class clRANU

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
						' A failure to end other sessions does not stop the backup, so it is
						' ignored.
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

		<Obsolete()> Public Function DeprecatedRestoreDatabase(ByVal sSourceFileName As String) As Boolean
			Dim sql As String = App.BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("Restore Database").ConnectionString
			Try
				Using cn As New SqlConnection(sql)
					cn.Open()
					Dim dbName As String = cn.Database.ToString()
					' Switches to master so this connection does not itself use the database being
					' replaced.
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

	End Class

End Namespace
