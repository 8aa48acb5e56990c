' Stand-in for SQL Server Management Objects (SMO): a small working replacement written for this
' project. The served SMO builds on another SQL client than the one the project's code hands it,
' so this replacement runs the same work as T-SQL (BACKUP, RESTORE, RESTORE HEADERONLY) on the
' connection it is given, and reports the server's messages as SMO does.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Namespace Microsoft.SqlServer.Management.Common

    ''' <summary>A connection to a server, over an open SqlConnection.</summary>
    Public Class ServerConnection
        Public Sub New(ByVal sqlConnection As SqlConnection)
            SqlConnectionObject = sqlConnection
        End Sub

        Public ReadOnly Property SqlConnectionObject As SqlConnection

        Friend Function Open() As SqlConnection
            If SqlConnectionObject.State <> ConnectionState.Open Then SqlConnectionObject.Open()
            Return SqlConnectionObject
        End Function

        Public ReadOnly Property ServerInstance As String
            Get
                Return SqlConnectionObject.DataSource
            End Get
        End Property
    End Class

    ' A message of the server (its SqlError), as backups and restores report them.
    Public Class ServerMessageEventArgs
        Inherits EventArgs
        Public Sub New(ByVal err As SqlError)
            [Error] = err
        End Sub
        Public ReadOnly Property [Error] As SqlError
    End Class

    Public Delegate Sub ServerMessageEventHandler(ByVal sender As Object, ByVal e As ServerMessageEventArgs)

End Namespace

Namespace Microsoft.SqlServer.Management.Smo

    Public Enum DeviceType
        LogicalDevice = 0
        Tape = 1
        File = 2
        Pipe = 3
        VirtualDevice = 4
        Url = 5
    End Enum

    Public Enum BackupActionType
        Database = 0
        Files = 1
        Log = 2
    End Enum

    Public Enum BackupTruncateLogType
        TruncateOnly = 0
        NoTruncate = 1
        Truncate = 2
    End Enum

    Public Class PercentCompleteEventArgs
        Inherits Common.ServerMessageEventArgs
        Public Sub New(ByVal err As SqlError, ByVal percent As Integer)
            MyBase.New(err)
            Me.Percent = percent
        End Sub
        Public ReadOnly Property Percent As Integer
        Public ReadOnly Property Message As String
            Get
                Return If([Error] Is Nothing, String.Empty, [Error].Message)
            End Get
        End Property
    End Class

    Public Delegate Sub PercentCompleteEventHandler(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)

    Public Class BackupDeviceItem
        Public Sub New()
        End Sub
        Public Sub New(ByVal name As String, ByVal deviceType As DeviceType)
            Me.Name = name
            Me.DeviceType = deviceType
        End Sub
        Public Property Name As String
        Public Property DeviceType As DeviceType

        Friend ReadOnly Property Clause As String
            Get
                Select Case DeviceType
                    Case DeviceType.File : Return "DISK = N'" & Name.Replace("'", "''") & "'"
                    Case DeviceType.Tape : Return "TAPE = N'" & Name.Replace("'", "''") & "'"
                    Case DeviceType.Url : Return "URL = N'" & Name.Replace("'", "''") & "'"
                    ' Pipe and virtual devices fall into the logical-name form here, whereas SMO
                    ' writes a virtual device as VIRTUAL_DEVICE = N'...'.
                    Case Else : Return "[" & Name.Replace("]", "]]") & "]"
                End Select
            End Get
        End Property
    End Class

    Public Class BackupDeviceList
        Inherits System.Collections.ObjectModel.Collection(Of BackupDeviceItem)

        Friend ReadOnly Property Clause As String
            Get
                Return String.Join(", ", Me.Select(Function(d) d.Clause))
            End Get
        End Property
    End Class

    ''' <summary>The server of a connection: its properties are read with SERVERPROPERTY and the registry-free defaults.</summary>
    Public Class Server
        Private ReadOnly cConnection As Microsoft.SqlServer.Management.Common.ServerConnection

        Public Sub New(ByVal serverConnection As Microsoft.SqlServer.Management.Common.ServerConnection)
            cConnection = serverConnection
        End Sub

        Public ReadOnly Property ConnectionContext As Microsoft.SqlServer.Management.Common.ServerConnection
            Get
                Return cConnection
            End Get
        End Property

        Friend Function Scalar(ByVal sql As String) As Object
            Using cmd As New SqlCommand(sql, cConnection.Open())
                Dim o As Object = cmd.ExecuteScalar()
                Return If(TypeOf o Is DBNull, Nothing, o)
            End Using
        End Function

        Public ReadOnly Property InstanceName As String
            Get
                Return Convert.ToString(Scalar("SELECT SERVERPROPERTY('InstanceName')"))
            End Get
        End Property

        Public ReadOnly Property Edition As String
            Get
                Return Convert.ToString(Scalar("SELECT SERVERPROPERTY('Edition')"))
            End Get
        End Property

        Public ReadOnly Property Version As Version
            Get
                Return New Version(Convert.ToString(Scalar("SELECT SERVERPROPERTY('ProductVersion')")))
            End Get
        End Property

        Public ReadOnly Property BackupDirectory As String
            Get
                ' A server that does not know this property gives NULL, so the path comes out
                ' empty here, whereas SMO reads the default backup folder from the instance's
                ' registry settings.
                Return Convert.ToString(Scalar("SELECT SERVERPROPERTY('InstanceDefaultBackupPath')"))
            End Get
        End Property

        Public ReadOnly Property ErrorLogPath As String
            Get
                ' This gives the full file name of the current error log, while SMO's ErrorLogPath
                ' is the folder that holds the logs.
                Return Convert.ToString(Scalar("SELECT SERVERPROPERTY('ErrorLogFileName')"))
            End Get
        End Property

        ''' <summary>Ends every other session on the database (it is set to single user and back).</summary>
        Public Sub KillAllProcesses(ByVal databaseName As String)
            Dim db As String = "[" & databaseName.Replace("]", "]]") & "]"
            Using cmd As New SqlCommand("ALTER DATABASE " & db & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE; ALTER DATABASE " & db & " SET MULTI_USER;", cConnection.Open())
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

    ''' <summary>What Backup and Restore share: the devices, the database and the server's messages.</summary>
    Public MustInherit Class BackupRestoreBase

        Private Shared ReadOnly rxPercent As New Regex("^(\d+) percent", RegexOptions.IgnoreCase)

        Public ReadOnly Property Devices As New BackupDeviceList()
        Public Property Database As String
        Public Property PercentCompleteNotification As Integer = 10

        Public Event Complete As Common.ServerMessageEventHandler
        Public Event Information As Common.ServerMessageEventHandler
        Public Event PercentComplete As PercentCompleteEventHandler

        Protected Function DatabaseClause() As String
            Return "[" & Database.Replace("]", "]]") & "]"
        End Function

        ''' <summary>Runs the statement, passing each server message on as progress or information; the last one
        ''' (the "successfully processed" message, 3014) completes.</summary>
        Protected Sub Execute(ByVal srv As Server, ByVal sql As String)
            Dim cn As SqlConnection = srv.ConnectionContext.Open()
            Dim lastError As SqlError = Nothing
            Dim handler As SqlInfoMessageEventHandler = Sub(s, e)
                                                            For Each er As SqlError In e.Errors
                                                                lastError = er
                                                                Dim m As Match = rxPercent.Match(er.Message)
                                                                If er.Number = 3014 Then
                                                                    Continue For
                                                                ElseIf m.Success Then
                                                                    RaiseEvent PercentComplete(Me, New PercentCompleteEventArgs(er, Integer.Parse(m.Groups(1).Value)))
                                                                Else
                                                                    RaiseEvent Information(Me, New Common.ServerMessageEventArgs(er))
                                                                End If
                                                            Next
                                                        End Sub
            AddHandler cn.InfoMessage, handler
            Try
                Using cmd As New SqlCommand(sql, cn)
                    cmd.CommandTimeout = 0
                    cmd.ExecuteNonQuery()
                End Using
            Finally
                RemoveHandler cn.InfoMessage, handler
            End Try
            RaiseEvent Complete(Me, New Common.ServerMessageEventArgs(lastError))
        End Sub
    End Class

    Public Class Backup
        Inherits BackupRestoreBase

        Public Property Action As BackupActionType = BackupActionType.Database
        Public Property BackupSetName As String
        Public Property BackupSetDescription As String
        Public Property LogTruncation As BackupTruncateLogType = BackupTruncateLogType.Truncate
        ''' <summary>Overwrite the sets already on the devices (otherwise the new set is appended).</summary>
        Public Property Initialize As Boolean

        Public Sub SqlBackup(ByVal srv As Server)
            Dim sb As New System.Text.StringBuilder()
            ' Any action other than Log, Files included, becomes a full BACKUP DATABASE here,
            ' whereas SMO, for Files, backs up only the files and filegroups listed in
            ' DatabaseFiles and DatabaseFileGroups.
            sb.Append(If(Action = BackupActionType.Log, "BACKUP LOG ", "BACKUP DATABASE ")).Append(DatabaseClause())
            sb.Append(" TO ").Append(Devices.Clause)
            sb.Append(" WITH ").Append(If(Initialize, "INIT", "NOINIT"))
            If Not String.IsNullOrEmpty(BackupSetName) Then sb.Append(", NAME = N'").Append(BackupSetName.Replace("'", "''")).Append("'")
            If Not String.IsNullOrEmpty(BackupSetDescription) Then sb.Append(", DESCRIPTION = N'").Append(BackupSetDescription.Replace("'", "''")).Append("'")
            If Action = BackupActionType.Log AndAlso LogTruncation = BackupTruncateLogType.NoTruncate Then sb.Append(", NO_TRUNCATE")
            sb.Append(", STATS = ").Append(Math.Max(1, PercentCompleteNotification))
            Execute(srv, sb.ToString())
        End Sub
    End Class

    Public Class Restore
        Inherits BackupRestoreBase

        Public Property NoRecovery As Boolean
        Public Property ReplaceDatabase As Boolean
        ''' <summary>Which backup set of the device (1 = the first).</summary>
        Public Property FileNumber As Integer = 1

        Public Sub SqlRestore(ByVal srv As Server)
            Dim sb As New System.Text.StringBuilder()
            sb.Append("RESTORE DATABASE ").Append(DatabaseClause()).Append(" FROM ").Append(Devices.Clause)
            sb.Append(" WITH FILE = ").Append(Math.Max(1, FileNumber))
            sb.Append(If(NoRecovery, ", NORECOVERY", ", RECOVERY"))
            If ReplaceDatabase Then sb.Append(", REPLACE")
            sb.Append(", STATS = ").Append(Math.Max(1, PercentCompleteNotification))
            Execute(srv, sb.ToString())
        End Sub

        ''' <summary>The backup sets on the devices, one row each (RESTORE HEADERONLY).</summary>
        Public Function ReadBackupHeader(ByVal srv As Server) As DataTable
            Dim dt As New DataTable("BackupHeader")
            Using cmd As New SqlCommand("RESTORE HEADERONLY FROM " & Devices.Clause, srv.ConnectionContext.Open())
                Using rd As SqlDataReader = cmd.ExecuteReader()
                    dt.Load(rd)
                End Using
            End Using
            Return dt
        End Function
    End Class

End Namespace
