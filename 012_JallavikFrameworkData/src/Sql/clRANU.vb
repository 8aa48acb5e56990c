' Backs up and restores the application's SQL Server database. It works either through server-side
' backup sets or by detaching the database and copying its .mdf file, optionally into a zip.
' BackupDatabase and RestoreDatabase build a chain of step delegates that a progress form runs: a
' logging step, then SMO, then T-SQL, first against SetDevice and then against DefaultSetDevice,
' each failing step installing the next one as the form's ActionDelegate. The Set* properties are
' shared state read by every step, and restores write the set number they choose back into
' SetNumber. Server messages from SMO and SqlConnection pass through the event handlers into
' proFillError and the global logger, and every connection string comes from the connection
' manager entry under the current ConnectionKey.
Option Explicit On
Option Infer On

Imports System.Runtime.CompilerServices
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Event
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Patterns
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.SqlServer.Management
Imports SMO = Microsoft.SqlServer.Management.Smo

Namespace Sql

  ''' <summary>
  ''' Rank: Major - Single - Generalization
  ''' </summary>
  ''' <remarks></remarks>
  Partial Public Class clRANU 'Resource Abstraction for Normal Use

#Region " Constuctors "

    Public Sub New()
      MyBase.New()
    End Sub

#End Region

#Region " Constants "

    Public Const AREA_BAK As String = "Backup"
    Public Const AREA_RES As String = "Restore"
    ''' <summary>
    ''' AREA joins both area names with a semicolon; proFillError and Connection_InfoMessage log
    ''' under it because those handlers serve backups and restores alike and receive no area of
    ''' their own.
    ''' </summary>
    Public Const AREA As String = AREA_BAK & ";" & AREA_RES

#End Region

#Region " Properties "

    ''' <summary>
    ''' Path of the backup file as the SQL Server instance sees it, not the client. Empty means
    ''' DefaultSetDevice is used, and BackupDatabase and RestoreDatabase then leave the
    ''' device-specific steps out of their chains entirely.
    ''' </summary>
    Private sSetDevice As String = String.Empty
    Public Property SetDevice() As String
      Get
        Return sSetDevice
      End Get
      Set(ByVal Value As String)
        sSetDevice = Value
      End Set
    End Property 'SetDevice

    ''' <summary>
    ''' Backup set name; when empty, DefaultSetName is used by both backup methods and by the log
    ''' written in proFillDump.
    ''' </summary>
    Private sSetName As String = String.Empty
    Public Property SetName() As String
      Get
        Return sSetName
      End Get
      Set(ByVal Value As String)
        sSetName = Value
      End Set
    End Property 'SetName

    ''' <summary>
    ''' Backup set description; the T-SQL backup adds a DESCRIPTION clause only when it is
    ''' non-empty, SMO receives it as it is, and BackupDatabaseWithCopy uses it as the zip comment
    ''' with a generated fallback.
    ''' </summary>
    Private sSetDescription As String = String.Empty
    Public Property SetDescription() As String
      Get
        Return sSetDescription
      End Get
      Set(ByVal Value As String)
        sSetDescription = Value
      End Set
    End Property 'SetDescription

    ''' <summary>
    ''' When True, a backup overwrites the file's existing sets (FORMAT in T-SQL, Initialize in SMO)
    ''' instead of appending a new set; it also picks event 1429 over 1428 when the device T-SQL
    ''' step falls back.
    ''' </summary>
    Private boOverrideSet As Boolean = False
    Public Property OverrideSet() As Boolean
      Get
        Return boOverrideSet
      End Get
      Set(ByVal Value As Boolean)
        boOverrideSet = Value
      End Set
    End Property 'OverrideSet

    ''' <summary>
    ''' One-based position of the backup set to restore. Zero or negative means the last set in the
    ''' file; both restore methods then store the number they chose back here, so later events
    ''' report it and a later restore through this object reuses it.
    ''' </summary>
    Private iSetNumber As Integer = 0
    Public Property SetNumber() As Integer
      Get
        Return iSetNumber
      End Get
      Set(ByVal Value As Integer)
        iSetNumber = Value
      End Set
    End Property 'SetNumber

    ''' <summary>
    ''' File name with no folder, e.g. product code ABC gives ABC.BAK, so where the file lands is
    ''' decided by the SQL Server instance that runs the command. Used whenever SetDevice or a file
    ''' argument is empty.
    ''' </summary>
    Public ReadOnly Property DefaultSetDevice() As String
      Get
        Return BaseApp.Current.ProductInternalCode & ".BAK"
      End Get
    End Property

    ''' <summary>
    ''' Built fresh on every read, so two reads a second apart return different names.
    ''' </summary>
    Public ReadOnly Property DefaultSetName() As String
      Get
        Dim Result As String = BaseApp.Current.ProductInternalCode & "-"
        ' Reading Now once keeps all six fields from the same instant; separate calls could mix
        ' values across a second or midnight boundary. The result is the product code, a dash,
        ' eight date digits as yyyyMMdd, a dash and six time digits on a 24-hour clock, 15
        ' characters after the first dash.
        With Now()
          Result &= .Year.ToString("0000") & _
                    .Month.ToString("00") & _
                    .Day.ToString("00") & "-" & _
                    .Hour.ToString("00") & _
                    .Minute.ToString("00") & _
                    .Second.ToString("00")
        End With
        Return Result
      End Get
    End Property

    Public ReadOnly Property DefaultSetDescription() As String
      Get
        Return BaseApp.Current.EventMan.UserCI
      End Get
    End Property

    ''' <summary>
    ''' Decides what a failed device T-SQL step does: True moves on to the default-device steps with
    ''' AskUserAndRetry status, False ends the attempt with Failed.
    ''' </summary>
    Private boAskTryDefault As Boolean = True
    Public Property AskTryDefault() As Boolean
      Get
        Return boAskTryDefault
      End Get
      Set(ByVal Value As Boolean)
        boAskTryDefault = Value
      End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' An empty path selects the drive listing.
    ''' </summary>
    Public Function GetDirectoryContent() As IDictionary(Of String, IList(Of Object))
      Return Me.GetDirectoryContent(String.Empty)
    End Function

    ''' <summary>
    ''' Lists what the server machine sees, not the client. With an empty path it returns the fixed
    ''' drives under "&lt;DRIVES&gt;"; otherwise it returns the immediate children of sPath,
    ''' subfolders under "&lt;DIR&gt;" and only files ending in .BAK, in any case, under ".BAK". A
    ''' key is absent when it would be empty, so an empty folder yields an empty dictionary.
    ''' Exceptions are not thrown: they come back under "&lt;EX&gt;", so callers must check that
    ''' key.
    ''' </summary>
    Public Function GetDirectoryContent(ByVal sPath As String) As IDictionary(Of String, IList(Of Object))
      Dim Result As New Dictionary(Of String, IList(Of Object))(10)
      Try
        Dim sQuery As String = String.Empty
        With BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
          'CASE1 -------------------------------------------------------------------------------------------------------------------------
          If String.IsNullOrEmpty(sPath) Then
            Dim sAriaConn As String = .MyConnection("xp_fixeddrives").ConnectionString
            sQuery = "EXEC master.sys.xp_fixeddrives"
            Using oConn As New SqlClient.SqlConnection(sAriaConn)
              Using oCmd As New SqlClient.SqlCommand(sQuery, oConn)
                oConn.Open()
                oCmd.CommandType = CommandType.Text
                Dim oReader As SqlClient.SqlDataReader = oCmd.ExecuteReader()
                If oReader.HasRows Then
                  Dim lstResult As New List(Of Object)(2)
                  While oReader.Read()
                    ' Column 0 holds the drive letter, made into "C:" form by appending a colon.
                    lstResult.Add(oReader.GetString(0) & ":")
                  End While
                  Result.Add("<DRIVES>", lstResult)
                End If
                oConn.Close()
              End Using
            End Using
            'CASE2 -------------------------------------------------------------------------------------------------------------------------
          Else
            Dim sAriaConn As String = .MyConnection("xp_dirtree").ConnectionString
            ' The path travels as a parameter; the two 1 arguments limit the listing to one level
            ' and include files as well as folders.
            sQuery = "EXEC master.sys.xp_dirtree @Path,1,1"
            Using oConn As New SqlClient.SqlConnection(sAriaConn)
              Using oCmd As New SqlClient.SqlCommand(sQuery, oConn)
                oConn.Open()
                oCmd.CommandType = CommandType.Text
                oCmd.Parameters.Add("@Path", SqlDbType.NVarChar).Value = sPath
                Dim oReader As SqlClient.SqlDataReader = oCmd.ExecuteReader()
                If oReader.HasRows Then
                  Dim lstResult1 As List(Of Object) = Nothing
                  Dim lstResult2 As List(Of Object) = Nothing
                  While oReader.Read()
                    Dim sValue As String = oReader.GetString(0)
                    ' Rows whose third column is 1 are files, and only .BAK files among them are
                    ' kept; every other row is taken as a subfolder. The lists are created lazily,
                    ' so no key is added for a kind that has no entries.
                    If oReader.GetValue(2) = 1 Then
                      If sValue.ToUpperInvariant.EndsWith(".BAK") Then
                        If lstResult2 Is Nothing Then lstResult2 = New List(Of Object)(5)
                        lstResult2.Add(sValue)
                      End If
                    Else
                      If lstResult1 Is Nothing Then lstResult1 = New List(Of Object)(5)
                      lstResult1.Add(sValue)
                    End If
                  End While
                  If lstResult1 IsNot Nothing Then Result.Add("<DIR>", lstResult1)
                  If lstResult2 IsNot Nothing Then Result.Add(".BAK", lstResult2)
                End If
                oConn.Close()
              End Using
            End Using
          End If
        End With
      Catch ex As Exception
        ' Any failure is reported here instead of being thrown; the caller receives the exception
        ' object as the only element of the list.
        Result.Add("<EX>", New List(Of Object)(New Object() {ex}))
      End Try
      Return Result
    End Function

    ''' <summary>
    ''' Runs a backup through the progress form by giving it a chain of step delegates. With
    ''' SetDevice set, the order is: log dump, SMO to SetDevice, T-SQL to SetDevice, then, if
    ''' AskTryDefault, SMO to DefaultSetDevice and finally T-SQL to DefaultSetDevice. Without
    ''' SetDevice the order is log dump, SMO default, T-SQL default. A successful step clears
    ''' frm.ActionDelegate and a failing one installs the next. A null form does nothing and returns
    ''' Unknown; otherwise the status comes from frm.Action.
    ''' </summary>
    Public Function BackupDatabase(ByVal frm As IBackupRestoreProgress) As enRANUActionStatus
      Dim Result As enRANUActionStatus = enRANUActionStatus.Unknown
      If frm IsNot Nothing Then
        ' All five are declared up front so each lambda can capture the variable of the step it
        ' hands over to; a closure reads that variable when it runs, and every target is assigned
        ' before the chain starts.
        Dim Rfm As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
        Dim RfmLibraryDevice As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
        Dim RfmScriptDevice As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
        Dim RfmLibraryDefault As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
        Dim RfmScriptDefault As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing

        'Default da area generica
        RfmScriptDefault = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                             ' Last resort: T-SQL backup to DefaultSetDevice. Its failure is final
                             ' (Failed), and it clears the delegate whatever the outcome; it
                             ' raises event 1445 on success and 1409 otherwise.
                             Try
                               BaseApp.Current.EventMan.SilentMode = True
                               BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
                               BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK, enGlobalLoggerSeverity.Info, "CALL:proBackupDatabaseWithSQLScript()")
                               BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
                               If Not Me.proBackupDatabaseWithSQLScript() Then
                                 e.Status = enRANUActionStatus.Failed
                               Else
                                 e.Status = enRANUActionStatus.OK
                               End If
                             Catch ex As Exception
                               e.Status = enRANUActionStatus.Failed
                               BaseApp.Current.GlobalLogger.Append(AREA_BAK, enGlobalLoggerSeverity.Warning, ex)
                             Finally
                               frm.ActionDelegate = Nothing
                               If e.Status = enRANUActionStatus.OK Then
                                 BaseApp.Current.EventMan.Generate(1445)
                               Else
                                 BaseApp.Current.EventMan.Generate(1409)
                               End If
                               ' SilentMode stays True until after the outcome event has been
                               ' generated.
                               BaseApp.Current.EventMan.SilentMode = False
                             End Try
                           End Sub

        ' SMO backup to DefaultSetDevice. A failure or an exception becomes ReTry and hands over
        ' to RfmScriptDefault; success clears the delegate and raises 1435.
        RfmLibraryDefault = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                              Try
                                BaseApp.Current.EventMan.SilentMode = True
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK, enGlobalLoggerSeverity.Info, "CALL:proBackupDatabaseWithLibrary()")
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
                                If Not Me.proBackupDatabaseWithLibrary() Then
                                  e.Status = enRANUActionStatus.ReTry
                                Else
                                  e.Status = enRANUActionStatus.OK
                                End If
                              Catch ex As Exception
                                e.Status = enRANUActionStatus.ReTry
                                BaseApp.Current.GlobalLogger.Append(AREA_BAK, enGlobalLoggerSeverity.Warning, ex)
                              Finally
                                If e.Status = enRANUActionStatus.OK Then
                                  frm.ActionDelegate = Nothing
                                  BaseApp.Current.EventMan.Generate(1435)
                                Else
                                  frm.ActionDelegate = RfmScriptDefault
                                End If
                                BaseApp.Current.EventMan.SilentMode = False
                              End Try
                            End Sub

        If Not String.IsNullOrEmpty(Me.SetDevice) Then
          ' T-SQL backup to SetDevice after SMO failed on it. On failure, AskTryDefault chooses
          ' between two outcomes. AskUserAndRetry installs RfmLibraryDefault and raises 1428 or
          ' 1429, according to OverrideSet, with the device, a fixed folder path and
          ' DefaultSetDevice as arguments. Failed raises 1409.
          RfmScriptDevice = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                              Try
                                BaseApp.Current.EventMan.SilentMode = True
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
                                BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_BAK, enGlobalLoggerSeverity.Info, "CALL:proBackupDatabaseWithSQLScript({0})", Me.SetDevice)
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
                                If Not Me.proBackupDatabaseWithSQLScript(Me.SetDevice) Then
                                  e.Status = If(Me.AskTryDefault, enRANUActionStatus.AskUserAndRetry, enRANUActionStatus.Failed)
                                Else
                                  e.Status = enRANUActionStatus.OK
                                End If
                              Catch ex As Exception
                                e.Status = If(Me.AskTryDefault, enRANUActionStatus.AskUserAndRetry, enRANUActionStatus.Failed)
                                BaseApp.Current.GlobalLogger.Append(AREA_BAK, enGlobalLoggerSeverity.Warning, ex)
                              Finally
                                If e.Status = enRANUActionStatus.OK Then
                                  frm.ActionDelegate = Nothing
                                  BaseApp.Current.EventMan.Generate(1425, Me.SetDevice)
                                ElseIf e.Status = enRANUActionStatus.AskUserAndRetry Then
                                  frm.ActionDelegate = RfmLibraryDefault
                                  BaseApp.Current.EventMan.Generate(If(Me.OverrideSet, 1429, 1428), Me.SetDevice, "C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\Backup\", Me.DefaultSetDevice)
                                Else
                                  BaseApp.Current.EventMan.Generate(1409)
                                End If
                                BaseApp.Current.EventMan.SilentMode = False
                              End Try
                            End Sub

          ' First real backup attempt when SetDevice is set: SMO to that file. Failure becomes
          ' ReTry and moves on to RfmScriptDevice; success raises 1415 with the device name.
          RfmLibraryDevice = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                               Try
                                 BaseApp.Current.EventMan.SilentMode = True
                                 BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
                                 BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_BAK, enGlobalLoggerSeverity.Info, "CALL:proBackupDatabaseWithLibrary ({0})", Me.SetDevice)
                                 BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
                                 If Not Me.proBackupDatabaseWithLibrary(Me.SetDevice) Then
                                   e.Status = enRANUActionStatus.ReTry
                                 Else
                                   e.Status = enRANUActionStatus.OK
                                 End If
                               Catch ex As Exception
                                 e.Status = enRANUActionStatus.ReTry
                                 BaseApp.Current.GlobalLogger.Append(AREA_BAK, enGlobalLoggerSeverity.Warning, ex)
                               Finally
                                 If e.Status = enRANUActionStatus.OK Then
                                   frm.ActionDelegate = Nothing
                                   BaseApp.Current.EventMan.Generate(1415, Me.SetDevice)
                                 Else
                                   frm.ActionDelegate = RfmScriptDevice
                                 End If
                                 BaseApp.Current.EventMan.SilentMode = False
                               End Try
                             End Sub

          ' Entry step that only logs the settings and the file's current sets. Its status is set
          ' to ReTry first and never to OK, so the Finally always installs the next step, whether
          ' or not the logging threw.
          Rfm = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                  Try
                    e.Status = enRANUActionStatus.ReTry
                    Me.proFillDump(AREA_BAK)
                  Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(AREA_BAK, enGlobalLoggerSeverity.Warning, ex)
                  Finally
                    If e.Status <> enRANUActionStatus.OK Then
                      frm.ActionDelegate = RfmLibraryDevice
                    End If
                  End Try
                End Sub
        Else
          ' Same entry step for the case without SetDevice; it hands over straight to the
          ' default-device SMO step.
          Rfm = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                  Try
                    e.Status = enRANUActionStatus.ReTry
                    Me.proFillDump(AREA_BAK)
                  Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(AREA_BAK, enGlobalLoggerSeverity.Warning, ex)
                  Finally
                    If e.Status <> enRANUActionStatus.OK Then
                      frm.ActionDelegate = RfmLibraryDefault
                    End If
                  End Try
                End Sub
        End If

        ' The entry delegate and the area's resources are in place before Action is called;
        ' Action's return value is the method's result.
        frm.ActionDelegate = Rfm
        frm.SetResources(clRANU.AREA_BAK)
        Result = frm.Action()
      End If
      Return Result
    End Function

    ''' <summary>
    ''' Mirror of BackupDatabase for restores, with the same chain shape and fallbacks. The
    ''' differences are the restore methods called, the events raised, and that SetNumber, possibly
    ''' chosen by a step itself, is passed as an event argument.
    ''' </summary>
    Public Function RestoreDatabase(ByVal frm As IBackupRestoreProgress) As enRANUActionStatus
      Dim Result As enRANUActionStatus = enRANUActionStatus.Unknown
      If frm IsNot Nothing Then
        Dim Rfm As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
        Dim RfmLibraryDevice As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
        Dim RfmScriptDevice As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
        Dim RfmLibraryDefault As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
        Dim RfmScriptDefault As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing

        'Default da area generica
        RfmScriptDefault = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                             ' Final T-SQL restore from DefaultSetDevice; the SetNumber in the
                             ' success event reflects any set number the restore chose and stored.
                             Try
                               BaseApp.Current.EventMan.SilentMode = True
                               BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                               BaseApp.Current.GlobalLogger.AppendLine(AREA_RES, enGlobalLoggerSeverity.Info, "CALL:proRestoreDatabaseWithSQLScript()")
                               BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                               If Not Me.proRestoreDatabaseWithSQLScript() Then
                                 e.Status = enRANUActionStatus.Failed
                               Else
                                 e.Status = enRANUActionStatus.OK
                               End If
                             Catch ex As Exception
                               e.Status = enRANUActionStatus.Failed
                               BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Warning, ex)
                             Finally
                               frm.ActionDelegate = Nothing
                               If e.Status = enRANUActionStatus.OK Then
                                 BaseApp.Current.EventMan.Generate(1545, Me.SetNumber.ToString())
                               Else
                                 BaseApp.Current.EventMan.Generate(1509)
                               End If
                               BaseApp.Current.EventMan.SilentMode = False
                             End Try
                           End Sub

        ' SMO restore from DefaultSetDevice; a failure or exception becomes ReTry and hands over
        ' to RfmScriptDefault.
        RfmLibraryDefault = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                              Try
                                BaseApp.Current.EventMan.SilentMode = True
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES, enGlobalLoggerSeverity.Info, "CALL:proRestoreDatabaseWithLibrary()")
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                                If Not Me.proRestoreDatabaseWithLibrary() Then
                                  e.Status = enRANUActionStatus.ReTry
                                Else
                                  e.Status = enRANUActionStatus.OK
                                End If
                              Catch ex As Exception
                                e.Status = enRANUActionStatus.ReTry
                                BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Warning, ex)
                              Finally
                                If e.Status = enRANUActionStatus.OK Then
                                  frm.ActionDelegate = Nothing
                                  BaseApp.Current.EventMan.Generate(1535, Me.SetNumber.ToString())
                                Else
                                  frm.ActionDelegate = RfmScriptDefault
                                End If
                                BaseApp.Current.EventMan.SilentMode = False
                              End Try
                            End Sub

        If Not String.IsNullOrEmpty(Me.SetDevice) Then
          ' T-SQL restore from SetDevice. With AskTryDefault, a failure falls back to the
          ' default-device SMO step and raises 1528 with the device, the set number, a fixed
          ' folder path and DefaultSetDevice.
          RfmScriptDevice = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                              Try
                                BaseApp.Current.EventMan.SilentMode = True
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                                BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_RES, enGlobalLoggerSeverity.Info, "CALL:proRestoreDatabaseWithSQLScript({0})", Me.SetDevice)
                                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                                If Not Me.proRestoreDatabaseWithSQLScript(Me.SetDevice) Then
                                  e.Status = If(Me.AskTryDefault, enRANUActionStatus.AskUserAndRetry, enRANUActionStatus.Failed)
                                Else
                                  e.Status = enRANUActionStatus.OK
                                End If
                              Catch ex As Exception
                                e.Status = If(Me.AskTryDefault, enRANUActionStatus.AskUserAndRetry, enRANUActionStatus.Failed)
                                BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Warning, ex)
                              Finally
                                If e.Status = enRANUActionStatus.OK Then
                                  frm.ActionDelegate = Nothing
                                  BaseApp.Current.EventMan.Generate(1425, Me.SetDevice, Me.SetNumber.ToString())
                                ElseIf e.Status = enRANUActionStatus.AskUserAndRetry Then
                                  frm.ActionDelegate = RfmLibraryDefault
                                  BaseApp.Current.EventMan.Generate(1528, Me.SetDevice, Me.SetNumber.ToString(), "C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\Backup\", Me.DefaultSetDevice)
                                Else
                                  BaseApp.Current.EventMan.Generate(1509)
                                End If
                                BaseApp.Current.EventMan.SilentMode = False
                              End Try
                            End Sub

          ' First restore attempt when SetDevice is set, via SMO; ReTry moves on to
          ' RfmScriptDevice.
          RfmLibraryDevice = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                               Try
                                 BaseApp.Current.EventMan.SilentMode = True
                                 BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                                 BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_RES, enGlobalLoggerSeverity.Info, "CALL:proRestoreDatabaseWithLibrary ({0})", Me.SetDevice)
                                 BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                                 If Not Me.proRestoreDatabaseWithLibrary(Me.SetDevice) Then
                                   e.Status = enRANUActionStatus.ReTry
                                 Else
                                   e.Status = enRANUActionStatus.OK
                                 End If
                               Catch ex As Exception
                                 e.Status = enRANUActionStatus.ReTry
                                 BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Warning, ex)
                               Finally
                                 If e.Status = enRANUActionStatus.OK Then
                                   frm.ActionDelegate = Nothing
                                   BaseApp.Current.EventMan.Generate(1515, Me.SetDevice, Me.SetNumber.ToString())
                                 Else
                                   frm.ActionDelegate = RfmScriptDevice
                                 End If
                                 BaseApp.Current.EventMan.SilentMode = False
                               End Try
                             End Sub

          ' Entry step that logs only, then always hands over to RfmLibraryDevice, or to
          ' RfmLibraryDefault in the branch below.
          Rfm = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                  Try
                    e.Status = enRANUActionStatus.ReTry
                    Me.proFillDump(AREA_RES)
                  Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Warning, ex)
                  Finally
                    If e.Status <> enRANUActionStatus.OK Then
                      frm.ActionDelegate = RfmLibraryDevice
                    End If
                  End Try
                End Sub
        Else
          Rfm = Sub(sender As Object, e As BackupRestoreRANUActionEventArgs)
                  Try
                    e.Status = enRANUActionStatus.ReTry
                    Me.proFillDump(AREA_RES)
                  Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Warning, ex)
                  Finally
                    If e.Status <> enRANUActionStatus.OK Then
                      frm.ActionDelegate = RfmLibraryDefault
                    End If
                  End Try
                End Sub
        End If

        frm.ActionDelegate = Rfm
        frm.SetResources(clRANU.AREA_RES)
        Result = frm.Action()
      End If
      Return Result
    End Function

    ''' <summary>
    ''' The one-argument form lets any failure propagate as an exception.
    ''' </summary>
    Public Function BackupDatabaseWithCopy(ByVal sDestinationFileName As String) As Boolean
      Return Me.BackupDatabaseWithCopy(sDestinationFileName, True)
    End Function

    ''' <summary>
    ''' Offline copy of the database file. The database is detached first, so the server no longer
    ''' holds the .mdf open; a failed detach raises an exception. With no AttachDBFilename or an
    ''' empty destination, nothing is copied, yet True is returned after the detach. A destination
    ''' ending in .zip, in any case, gets a zip with one entry; any other name gets a plain copy.
    ''' With throwIfError False every exception yields False.
    ''' </summary>
    Public Function BackupDatabaseWithCopy(ByVal sDestinationFileName As String, ByVal throwIfError As Boolean) As Boolean
      Dim Result As Boolean = False
      Try
        With BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
          ' MyConnection is cast to a connection string builder so its AttachDBFilename gives the
          ' .mdf path; an empty value skips the copy below.
          Dim sDBFile As String = DirectCast(.MyConnection, SqlClient.SqlConnectionStringBuilder).AttachDBFilename
          If Not DetachDatabase() Then Throw New Exception(BaseApp.GetStringFormat("Il backup non può essere eseguito poiché non è stato possibile disattivare il database {0}", sDBFile))
          If Not String.IsNullOrEmpty(sDBFile) AndAlso Not String.IsNullOrEmpty(sDestinationFileName) Then
            ' The entry name is the default database name plus .mdf, e.g. database Sales gives
            ' Sales.mdf; RestoreDatabaseCopy looks for exactly this name.
            Dim sEntrySource As String = .DefaultDatabaseName & ".mdf"
            Dim sSetDescription As String = Me.SetDescription
            If String.IsNullOrEmpty(sSetDescription) Then sSetDescription = BaseApp.GetStringFormat("Backup database {0} in data {1}", sEntrySource, Now.ToLongDateString())
            ' When the path starts with the |DataDirectory| token, the token is replaced by the
            ' executable's folder to get a real file path.
            Dim sEntryPath As String = If(sDBFile.StartsWith("|DataDirectory|"), sDBFile.Replace("|DataDirectory|", My.Application.Info.DirectoryPath), sDBFile)
            If sDestinationFileName.ToLowerInvariant().EndsWith(".zip") Then  'Formato "zip"
              ' File.Create overwrites an existing destination; compression level 6 is a middle
              ' setting on the library's 0 to 9 scale.
              Using zos As New ZipOutputStream(System.IO.File.Create(sDestinationFileName))
                zos.SetLevel(6)
                zos.SetComment(sSetDescription)
                'Load stream
                Dim oEntrySource As System.IO.Stream = System.IO.File.OpenRead(sEntryPath)
                ' VB array bounds are inclusive, so Length - 1 gives exactly Length bytes; the
                ' whole file is held in memory and read with a single Read call.
                Dim data(oEntrySource.Length - 1) As Byte
                oEntrySource.Read(data, 0, data.Length)
                'Load entry descriptor
                Dim entry As New ZipEntry(sEntrySource)
                entry.Size = oEntrySource.Length
                oEntrySource.Close()
                'Set par zip
                zos.PutNextEntry(entry)
                zos.Write(data, 0, data.Length)
                zos.Finish()
                zos.Close()
              End Using
            Else 'Formato classico
              ' File.Copy without the overwrite flag throws when the destination exists, which
              ' becomes False when throwIfError is False.
              System.IO.File.Copy(sEntryPath, sDestinationFileName)
            End If
          End If
        End With
        Result = True
      Catch ex As Exception When Not throwIfError
        Result = False
      End Try
      Return Result
    End Function

    Public Function RestoreDatabaseCopy(ByVal sSourceFileName As String) As Boolean
      Return Me.RestoreDatabaseCopy(sSourceFileName, True)
    End Function

    ''' <summary>
    ''' Puts a database file back from a copy made by BackupDatabaseWithCopy, after detaching the
    ''' database so its .mdf can be overwritten. A .zip source is scanned for the entry named after
    ''' the default database plus .mdf, which is streamed onto the .mdf path; a missing entry raises
    ''' FileNotFoundException. Any other source is copied over the .mdf. An empty AttachDBFilename
    ''' or source path skips the copy but still returns True.
    ''' </summary>
    Public Function RestoreDatabaseCopy(ByVal sSourceFileName As String, ByVal throwIfError As Boolean) As Boolean
      Dim Result As Boolean = False
      Try
        With BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
          Dim sDBFile As String = DirectCast(.MyConnection, SqlClient.SqlConnectionStringBuilder).AttachDBFilename
          If Not DetachDatabase() Then Throw New Exception(BaseApp.GetStringFormat("Il ripristino non può essere eseguito poiché non è stato possibile disattivare il database {0}", sDBFile))
          If Not String.IsNullOrEmpty(sDBFile) AndAlso Not String.IsNullOrEmpty(sSourceFileName) Then
            Dim sEntrySource As String = .DefaultDatabaseName & ".mdf"
            If String.IsNullOrEmpty(Me.SetDescription) Then Call BaseApp.GetStringFormat("Ripristino database {0} in data {1}", sEntrySource, Now.ToLongDateString())
            Dim sEntryPath As String = If(sDBFile.StartsWith("|DataDirectory|"), sDBFile.Replace("|DataDirectory|", My.Application.Info.DirectoryPath), sDBFile)
            If sSourceFileName.ToLowerInvariant().EndsWith(".zip") Then  'Formato "zip"
              Dim bSourceFound As Boolean = False
              Using zis As New ZipInputStream(System.IO.File.OpenRead(sSourceFileName))
                ' The starting value 1 is only a placeholder; each Read returns the number of
                ' bytes actually read, and 0 ends the inner loop.
                Dim intSize As Integer = 1
                Dim intBuffSize As Integer = 10000
                ' 10000-byte buffer, so e.g. a 25000-byte entry is written as 10000, 10000 and
                ' 5000 bytes.
                Dim data(intBuffSize - 1) As Byte
                Dim entry As ZipEntry = zis.GetNextEntry
                While Not entry Is Nothing
                  ' Only the first matching entry is written, and setting entry to Nothing ends
                  ' the scan; folders and other entries are passed over by reading the next entry.
                  If entry.IsFile AndAlso entry.Name = sEntrySource Then
                    ' File.Create truncates any existing file at sEntryPath.
                    Using fsDbFile As System.IO.FileStream = System.IO.File.Create(sEntryPath)
                    intSize = zis.Read(data, 0, intBuffSize)
                    While intSize > 0
                      fsDbFile.Write(data, 0, intSize)
                      intSize = zis.Read(data, 0, intBuffSize)
                    End While
                    fsDbFile.Close()
                    fsDbFile.Dispose()
                    End Using
                    bSourceFound = True
                    entry = Nothing
                  Else
                    entry = zis.GetNextEntry
                  End If
                End While
              End Using
              ' Thrown after the zip stream has been closed, so the file handle is already
              ' released.
              If Not bSourceFound Then Throw New System.IO.FileNotFoundException(BaseApp.GetStringFormat("Il file zip del backup non contiene il file {0}", sEntrySource), sEntrySource)
            Else 'Formato classico
              ' File.Copy overwrites any file already at sEntryPath.
              System.IO.File.Copy(sSourceFileName, sEntryPath, True)
            End If
          End If
        End With
        Result = True
      Catch ex As Exception When Not throwIfError
        Result = False
      End Try
      Return Result
    End Function

    Public Function GetBackupContent() As DataTable
      Return Me.GetBackupContent(String.Empty, True)
    End Function

    Public Function GetBackupContent(ByVal sFileName As String) As DataTable
      Return Me.GetBackupContent(sFileName, True)
    End Function

    ''' <summary>
    ''' Reads a backup file's header through RESTORE HEADERONLY, which returns one row per backup
    ''' set on the device, so Rows.Count equals the position of the last set. An empty name uses
    ''' DefaultSetDevice. Single quotes are doubled because the path sits inside a string literal,
    ''' e.g. a'b.bak becomes a''b.bak. Returns Nothing on failure only when throwIfError is False.
    ''' </summary>
    Public Function GetBackupContent(ByVal sFileName As String, ByVal throwIfError As Boolean) As DataTable
      Dim Result As DataTable = Nothing
      Try
        Dim sSet As String = If(String.IsNullOrEmpty(sFileName), Me.DefaultSetDevice, sFileName.Replace("'", "''"))
        Dim sQuery As String = String.Format("RESTORE HEADERONLY FROM DISK = N'{0}';", sSet)
        Dim sAriaConn As String = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("RESTORE HEADERONLY").ConnectionString
        Using oConn As New SqlClient.SqlConnection(sAriaConn)
          oConn.Open()
          Using oAdp As New SqlClient.SqlDataAdapter(sQuery, oConn)
            Result = New DataTable("HeaderBackupSet")
            oAdp.Fill(Result)
          End Using
          oConn.Close()
        End Using
      Catch ex As Exception When Not throwIfError
        Result = Nothing
      End Try
      Return Result
    End Function

#End Region

#Region " Methods Protected "

    ''' <summary>
    ''' An empty device means DefaultSetDevice; failures propagate as exceptions.
    ''' </summary>
    Protected Function proBackupDatabaseWithLibrary() As Boolean
      Return Me.proBackupDatabaseWithLibrary(String.Empty, True)
    End Function

    Protected Function proBackupDatabaseWithLibrary(ByVal sDestinationFileName As String) As Boolean
      Return Me.proBackupDatabaseWithLibrary(sDestinationFileName, True)
    End Function

    ''' <summary>
    ''' SMO full backup of the connection's current database to a file device. Server details are
    ''' logged, sessions on the database are killed, and the backup runs with the set name and
    ''' description from the properties. Failures in logging or killing are only logged as Critical,
    ''' and the backup runs regardless. Returns True once SqlBackup returns; with throwIfError False
    ''' any exception gives False.
    ''' </summary>
    Protected Function proBackupDatabaseWithLibrary(ByVal sDestinationFileName As String, ByVal throwIfError As Boolean) As Boolean
      Dim Result As Boolean = False
      Try
        'Creo la connessione al db di riferimento (source)
        Dim sConnection As String = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("proBackupDatabaseWithLibrary").ConnectionString
        Using oConn As New SqlClient.SqlConnection(sConnection)
          oConn.Open()

          ' The database backed up is whichever one the connection string opened, not a fixed
          ' name.
          Dim sDbAlias As String = oConn.Database.ToString()

          'Wrap the created SqlConnection object into a ServerConnection object
          Dim srvrConn As New Microsoft.SqlServer.Management.Common.ServerConnection(oConn)
          'Create an SMO Server object based on the serverConnection object
          Dim smoServer As New SMO.Server(srvrConn)

          Try
            Dim Info As New Dictionary(Of Object, Object)(8)
            With BaseApp.Current.GlobalLogger
              .AppendLine(AREA_BAK, enGlobalLoggerSeverity.Info, "_______ Library _______")
              Info.Add("Connection.DatabaseName", sDbAlias)
              ' These two reads have their own Try so a failure is recorded as text in the log
              ' dictionary instead of ending the logging block.
              Try
                Info.Add("Server.BackupDirectory", smoServer.BackupDirectory)
                Info.Add("Server.ErrorLogPath", smoServer.ErrorLogPath)
              Catch x As Exception
                Info.Add("Server.BackupDirectory", String.Concat("<exception: ", x.Message, ">"))
                Info.Add("Server.ErrorLogPath", String.Concat("<exception: ", x.Message, ">"))
              End Try
              Info.Add("Server.Version", smoServer.Version.ToString())
              Info.Add("Server.InstanceName", smoServer.InstanceName)
              Info.Add("Server.Edition", smoServer.Edition)
              .Append(AREA_BAK, enGlobalLoggerSeverity.Info, Info)
              .AppendLine(AREA_BAK)
            End With
            ' KillAllProcesses ends sessions using this database; an error here is logged and the
            ' backup still runs.
            smoServer.KillAllProcesses(sDbAlias)
          Catch x As Exception
            BaseApp.Current.GlobalLogger.Append(AREA_BAK, enGlobalLoggerSeverity.Critical, x)
          End Try

          'apre il backup defive
          Dim bakDevice As New SMO.BackupDeviceItem
          ' The name is a server-side path; an empty argument falls back to DefaultSetDevice.
          bakDevice.Name = If(String.IsNullOrEmpty(sDestinationFileName), Me.DefaultSetDevice, sDestinationFileName)
          bakDevice.DeviceType = Microsoft.SqlServer.Management.Smo.DeviceType.File

          'crea un oggetto backup e setta il device
          Dim bakSMO As New SMO.Backup
          bakSMO.Devices.Add(bakDevice)

          bakSMO.Action = SMO.BackupActionType.Database

          bakSMO.BackupSetDescription = Me.SetDescription
          bakSMO.BackupSetName = If(String.IsNullOrEmpty(Me.SetName), Me.DefaultSetName, Me.SetName)

          bakSMO.Database = sDbAlias
          bakSMO.LogTruncation = SMO.BackupTruncateLogType.Truncate

          ' Initialize True overwrites the device's existing sets; left False, SMO appends a new
          ' set to the file.
          If Me.OverrideSet Then bakSMO.Initialize = True

          ' Server messages raised during SqlBackup are routed to proFillError; the handlers are
          ' detached once it returns.
          AddHandler bakSMO.Complete, AddressOf BackupRestoreBase_Complete
          AddHandler bakSMO.Information, AddressOf BackupRestoreBase_Information
          AddHandler bakSMO.PercentComplete, AddressOf BackupRestoreBase_PercentComplete

          'lancia il salvataggio
          bakSMO.SqlBackup(smoServer)

          RemoveHandler bakSMO.Complete, AddressOf BackupRestoreBase_Complete
          RemoveHandler bakSMO.Information, AddressOf BackupRestoreBase_Information
          RemoveHandler bakSMO.PercentComplete, AddressOf BackupRestoreBase_PercentComplete
        End Using
        Result = True
      Catch ex As Exception When Not throwIfError
        Result = False
      End Try
      Return Result
    End Function

    Protected Function proBackupDatabaseWithSQLScript() As Boolean
      Return Me.proBackupDatabaseWithSQLScript(String.Empty, True)
    End Function

    Protected Function proBackupDatabaseWithSQLScript(ByVal sDestinationFileName As String) As Boolean
      Return Me.proBackupDatabaseWithSQLScript(sDestinationFileName, True)
    End Function

    Protected Function proBackupDatabaseWithSQLScript(ByVal sDestinationFileName As String, ByVal throwIfError As Boolean) As Boolean
      Dim Result As Boolean = False
      Try
        'SqlCmd - Backup database
        Dim sConnection As String = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("proBackupDatabaseWithSQLScript").ConnectionString
        Using oConn As New SqlClient.SqlConnection(sConnection) 'recupero database da sessione
          ' Attached before Open so every server message of this session reaches
          ' Connection_InfoMessage.
          AddHandler oConn.InfoMessage, AddressOf Connection_InfoMessage
          oConn.Open()

          Dim sFileName As String = If(String.IsNullOrEmpty(sDestinationFileName), Me.DefaultSetDevice, sDestinationFileName)

          Dim sSetName As String = If(String.IsNullOrEmpty(Me.SetName), Me.DefaultSetName, Me.SetName)

          Dim sSqlBk As String = "BACKUP DATABASE @DatabaseName TO DISK = @FileName "
          If Me.OverrideSet Then
            sSqlBk &= " WITH FORMAT "
          Else
            sSqlBk &= " WITH NOINIT "
          End If
          If Not String.IsNullOrEmpty(sSetName) Then
            sSqlBk &= " , NAME = @CurrentSetName "
          End If
          If Not String.IsNullOrEmpty(Me.SetDescription) Then
            sSqlBk &= " , DESCRIPTION = @SetDescription "
          End If
          sSqlBk &= ";"

          Dim iCmdReturn As Integer = -1
          Using oCmd As New SqlClient.SqlCommand(sSqlBk, oConn)
            ' Timeout 0 means no limit, so a backup that runs longer than the default 30 seconds
            ' is not cut off.
            oCmd.CommandTimeout = 0
            oCmd.Parameters.Add("@DatabaseName", SqlDbType.NVarChar)
            oCmd.Parameters("@DatabaseName").Value = oConn.Database.ToString()

            oCmd.Parameters.Add("@FileName", SqlDbType.NVarChar)
            oCmd.Parameters("@FileName").Value = sFileName

            ' Each parameter is added under the same condition as its clause, so the statement and
            ' the parameter list always match.
            If Not String.IsNullOrEmpty(sSetName) Then
              oCmd.Parameters.Add("@CurrentSetName", SqlDbType.NVarChar)
              oCmd.Parameters("@CurrentSetName").Value = sSetName
            End If

            If Not String.IsNullOrEmpty(Me.SetDescription) Then
              oCmd.Parameters.Add("@SetDescription", SqlDbType.NVarChar)
              oCmd.Parameters("@SetDescription").Value = Me.SetDescription
            End If

            BaseApp.Current.GlobalLogger.Append(AREA_BAK, enGlobalLoggerSeverity.Info, oCmd)
            BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)

            ' The return value is only logged; success is judged by the absence of an exception.
            iCmdReturn = oCmd.ExecuteNonQuery()
          End Using

          RemoveHandler oConn.InfoMessage, AddressOf Connection_InfoMessage
          oConn.Close()
          Result = True
          BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_BAK, enGlobalLoggerSeverity.Info, "ExecuteNonQuery returned {0}", iCmdReturn)
          BaseApp.Current.GlobalLogger.AppendLine(AREA_BAK)
        End Using
        Result = True
      Catch ex As Exception When Not throwIfError
        Result = False
      End Try
      Return Result
    End Function

    Protected Function proRestoreDatabaseWithLibrary() As Boolean
      Return Me.proRestoreDatabaseWithLibrary(String.Empty, True)
    End Function

    Protected Function proRestoreDatabaseWithLibrary(ByVal sSourceFileName As String) As Boolean
      Return Me.proRestoreDatabaseWithLibrary(sSourceFileName, True)
    End Function

    ''' <summary>
    ''' SMO restore over the connection's current database from a file device. It logs server
    ''' details, moves its own connection to master and kills sessions on the database, then
    ''' restores with replace and recovery. When SetNumber is zero or less, the header is read and
    ''' the last set is chosen, e.g. a file holding 3 sets restores set 3; if that read fails, set 1
    ''' is used.
    ''' </summary>
    Protected Function proRestoreDatabaseWithLibrary(ByVal sSourceFileName As String, ByVal throwIfError As Boolean) As Boolean
      Dim Result As Boolean = False
      Try
        Dim sConnection As String = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("proRestoreDatabaseWithLibrary").ConnectionString
        Using oConn As New SqlClient.SqlConnection(sConnection)
          oConn.Open()

          Dim iSetNumber As Integer = Me.SetNumber
          Dim sDbAlias As String = oConn.Database.ToString()

          'Wrap the created SqlConnection object into a ServerConnection object
          Dim srvrConn As New Microsoft.SqlServer.Management.Common.ServerConnection(oConn)
          'Create an SMO Server object based on the serverConnection object
          Dim smoServer As New SMO.Server(srvrConn)

          Try
            Dim Info As New Dictionary(Of Object, Object)(8)
            With BaseApp.Current.GlobalLogger
              .AppendLine(AREA_RES, enGlobalLoggerSeverity.Info, "_______ Library _______")
              Info.Add("Connection.DatabaseName", sDbAlias)
              Try
                Info.Add("Server.BackupDirectory", smoServer.BackupDirectory)
                Info.Add("Server.ErrorLogPath", smoServer.ErrorLogPath)
              Catch x As Exception
                Info.Add("Server.BackupDirectory", String.Concat("<exception: ", x.Message, ">"))
                Info.Add("Server.ErrorLogPath", String.Concat("<exception: ", x.Message, ">"))
              End Try
              Info.Add("Server.Version", smoServer.Version.ToString())
              Info.Add("Server.InstanceName", smoServer.InstanceName)
              Info.Add("Server.Edition", smoServer.Edition)
              .Append(AREA_RES, enGlobalLoggerSeverity.Info, Info)
              .AppendLine(AREA_RES)
            End With
            ' Switching to master first keeps this connection off the database whose sessions are
            ' about to be killed and whose contents will be replaced.
            oConn.ChangeDatabase("master")
            smoServer.KillAllProcesses(sDbAlias)
          Catch x As Exception
            BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Critical, x)
          End Try

          'crea il device
          Dim bakDevice As New SMO.BackupDeviceItem
          bakDevice.Name = If(String.IsNullOrEmpty(sSourceFileName), Me.DefaultSetDevice, sSourceFileName)
          bakDevice.DeviceType = Microsoft.SqlServer.Management.Smo.DeviceType.File

          'crea l'oggetto restore e setta il device
          Dim bakSMO As New SMO.Restore
          bakSMO.Devices.Add(bakDevice)
          ' NoRecovery False leaves the database usable after the restore; ReplaceDatabase allows
          ' overwriting the existing database.
          bakSMO.NoRecovery = False
          bakSMO.ReplaceDatabase = True
          bakSMO.Database = sDbAlias

          AddHandler bakSMO.Complete, AddressOf BackupRestoreBase_Complete
          AddHandler bakSMO.Information, AddressOf BackupRestoreBase_Information
          AddHandler bakSMO.PercentComplete, AddressOf BackupRestoreBase_PercentComplete

          'individua il set stesso
          If iSetNumber <= 0 Then
            Try
              Dim bakTable As DataTable = bakSMO.ReadBackupHeader(smoServer)
              If bakTable IsNot Nothing AndAlso bakTable.Rows.Count > 0 Then
                ' There is one header row per set, so the count is the position of the newest set;
                ' storing it in SetNumber feeds the status events and skips the header read on a
                ' later restore.
                iSetNumber = bakTable.Rows.Count
                Me.SetNumber = iSetNumber

                BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Info, bakTable)
                BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_RES, enGlobalLoggerSeverity.Info, "Selected set: {0}", Me.SetNumber)
                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
              End If
            Catch x As Exception
              BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Critical, x)
            Finally
              ' Reached after a failed read or an empty header; set 1 is forced, and this fallback
              ' is not stored in SetNumber.
              If iSetNumber <= 0 Then
                iSetNumber = 1
                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES, enGlobalLoggerSeverity.Critical, "Warning! Set number is now 1 by default!")
              End If
            End Try
          End If
          bakSMO.FileNumber = iSetNumber

          bakSMO.SqlRestore(smoServer)

          RemoveHandler bakSMO.Complete, AddressOf BackupRestoreBase_Complete
          RemoveHandler bakSMO.Information, AddressOf BackupRestoreBase_Information
          RemoveHandler bakSMO.PercentComplete, AddressOf BackupRestoreBase_PercentComplete
        End Using
        Result = True
      Catch ex As Exception When Not throwIfError
        Result = False
      End Try
      Return Result
    End Function

    Protected Function proRestoreDatabaseWithSQLScript() As Boolean
      Return Me.proRestoreDatabaseWithSQLScript(String.Empty, True)
    End Function

    Protected Function proRestoreDatabaseWithSQLScript(ByVal sSourceFileName As String) As Boolean
      Return Me.proRestoreDatabaseWithSQLScript(sSourceFileName, True)
    End Function

    ''' <summary>
    ''' T-SQL restore; the set is chosen as in the SMO path, but the header is read through
    ''' GetBackupContent. The order is: switch to master, take the database offline with immediate
    ''' rollback, restore with REPLACE and RECOVERY, then bring it online again. The online command
    ''' is prepared only if the offline command succeeded, and it runs in a Finally, so it is
    ''' attempted even when the restore fails.
    ''' </summary>
    Protected Function proRestoreDatabaseWithSQLScript(ByVal sSourceFileName As String, ByVal throwIfError As Boolean) As Boolean
      Dim Result As Boolean = False

      Try
        Dim sConnection As String = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("proRestoreDatabaseWithSQLScript").ConnectionString
        Dim sSqlPostRestore As String = String.Empty
        ' Holds a restore failure caught when throwIfError is False, so it can be rethrown after
        ' the online command has run.
        Dim exPostException As Exception = Nothing
        Using oConn As New SqlClient.SqlConnection(sConnection)
          AddHandler oConn.InfoMessage, AddressOf Connection_InfoMessage
          oConn.Open()

          Dim sDbAlias As String = oConn.Database.ToString()

          Dim iSetNumber As Integer = Me.SetNumber

          Dim sFileName As String = If(String.IsNullOrEmpty(sSourceFileName), Me.DefaultSetDevice, sSourceFileName)

          Dim sSqlRs As String = "RESTORE DATABASE @DatabaseName FROM DISK = @FileName WITH FILE = @FileNumber, REPLACE, RECOVERY; "

          If iSetNumber <= 0 Then
            Try
              ' The argument is passed as received; GetBackupContent maps an empty name to
              ' DefaultSetDevice itself, so both read the same file. Its one-argument overload
              ' throws, and the catch below logs that.
              Dim bakTable As DataTable = Me.GetBackupContent(sSourceFileName)
              If bakTable IsNot Nothing AndAlso bakTable.Rows.Count > 0 Then
                iSetNumber = bakTable.Rows.Count
                Me.SetNumber = iSetNumber

                BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Info, bakTable)
                BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_RES, enGlobalLoggerSeverity.Info, "Selected set: {0}", Me.SetNumber)
                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
              End If
            Catch x As Exception
              BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Critical, x)
            Finally
              If iSetNumber <= 0 Then
                iSetNumber = 1
                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES, enGlobalLoggerSeverity.Critical, "Warning! Set number is now 1 by default!")
              End If
            End Try
          End If


          Dim iCmdReturn As Integer = -1

          ' The connection leaves the database before it is taken offline and restored.
          Using oCmd As New SqlClient.SqlCommand("USE MASTER;", oConn)
            BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Info, oCmd)
            BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
            iCmdReturn = oCmd.ExecuteNonQuery()
          End Using

          Try
            ' Closing brackets in the name are doubled because it sits in a bracketed identifier,
            ' e.g. a]b becomes [a]]b]. ROLLBACK IMMEDIATE rolls back other sessions' open
            ' transactions instead of waiting for them.
            Using oCmd As New SqlClient.SqlCommand(String.Format("ALTER DATABASE [{0}] SET OFFLINE WITH ROLLBACK IMMEDIATE;", sDbAlias.Replace("]", "]]")), oConn)
              BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Info, oCmd)
              BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
              iCmdReturn += oCmd.ExecuteNonQuery()
            End Using
            ' Prepared only after OFFLINE succeeded, so ONLINE is sent only for a database this
            ' method took offline.
            sSqlPostRestore = String.Format("ALTER DATABASE [{0}] SET ONLINE;", sDbAlias.Replace("]", "]]"))
          Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Critical, ex)
          End Try

          Try
            Using oCmd As New SqlClient.SqlCommand(sSqlRs, oConn)
              oCmd.CommandTimeout = 0
              oCmd.Parameters.Add("@DatabaseName", SqlDbType.NVarChar)
              oCmd.Parameters("@DatabaseName").Value = sDbAlias

              oCmd.Parameters.Add("@FileName", SqlDbType.NVarChar)
              oCmd.Parameters("@FileName").Value = sFileName

              ' FILE takes the one-based set position chosen above.
              oCmd.Parameters.Add("@FileNumber", SqlDbType.SmallInt)
              oCmd.Parameters("@FileNumber").Value = iSetNumber

              BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Info, oCmd)
              BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
              iCmdReturn += oCmd.ExecuteNonQuery()
            End Using
          Catch ex As Exception When Not throwIfError
            BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Warning, ex)
            exPostException = ex
          Finally
            'Post restore commands (Es.: Set database online)
            If Not String.IsNullOrEmpty(sSqlPostRestore) Then
              Using oCmd As New SqlClient.SqlCommand(sSqlPostRestore, oConn)
                BaseApp.Current.GlobalLogger.Append(AREA_RES, enGlobalLoggerSeverity.Info, oCmd)
                BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
                iCmdReturn += oCmd.ExecuteNonQuery()
              End Using
            End If
            ' Rethrown only after ONLINE has been attempted; the outer filter then turns it into
            ' False.
            If exPostException IsNot Nothing Then Throw exPostException
            Result = True
          End Try

          RemoveHandler oConn.InfoMessage, AddressOf Connection_InfoMessage
          oConn.Close()
          ' The summed counts of all executed commands are logged for diagnosis only.
          BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_RES, enGlobalLoggerSeverity.Info, "ExecuteNonQuery returned {0}", iCmdReturn)
          BaseApp.Current.GlobalLogger.AppendLine(AREA_RES)
        End Using
      Catch ex As Exception When Not throwIfError
        Result = False
      End Try
      Return Result
    End Function

    ''' <summary>
    ''' Writes the current settings and the sets already in SetDevice to the log under the given
    ''' area; it is the first step of every backup and restore chain.
    ''' </summary>
    Protected Sub proFillDump(ByVal sArea As String)
      With BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
        Dim sDumpConnection As String
        Try
          Dim oDumpBuilder As New SqlClient.SqlConnectionStringBuilder(.MyConnection.ToString())
          ' The password is masked before logging; if the connection string cannot be parsed,
          ' "<not available>" is logged instead.
          If Not String.IsNullOrEmpty(oDumpBuilder.Password) Then oDumpBuilder.Password = "*****"
          sDumpConnection = oDumpBuilder.ConnectionString
        Catch ex As Exception
          sDumpConnection = "<not available>"
        End Try
        ' SetName is logged with the default applied, i.e. the name a backup would actually use.
        Dim Info As New Dictionary(Of Object, Object) From {
          {"ConnectionString", sDumpConnection},
          {"SetDevice", Me.SetDevice},
          {"SetName", If(String.IsNullOrEmpty(Me.SetName), Me.DefaultSetName, Me.SetName)},
          {"SetDescription", Me.SetDescription},
          {"OverrideSet", Me.OverrideSet},
          {"Date", String.Concat(Now.ToLongDateString(), " - ", Now.ToLongTimeString())}
        }
        BaseApp.Current.GlobalLogger.AppendLine(sArea, enGlobalLoggerSeverity.Info, "_____ Info _____")
        BaseApp.Current.GlobalLogger.Append(sArea, enGlobalLoggerSeverity.Info, Info)
      End With

      Try
        ' An empty SetDevice reads DefaultSetDevice; a missing or unreadable file is logged as
        ' "empty?" instead of failing the step.
        Dim bakTable As DataTable = Me.GetBackupContent(Me.SetDevice)
        BaseApp.Current.GlobalLogger.AppendLine(sArea, enGlobalLoggerSeverity.Info, "Backup file sets :")
        BaseApp.Current.GlobalLogger.Append(sArea, enGlobalLoggerSeverity.Info, bakTable)
      Catch ex As Exception
        BaseApp.Current.GlobalLogger.AppendLine(sArea, enGlobalLoggerSeverity.Info, "Backup file sets : empty?")
      Finally
        BaseApp.Current.GlobalLogger.AppendLine(sArea)
      End Try
    End Sub

    ''' <summary>
    ''' Logs one SQL Server message. Class 0 is logged as plain text at Info; any other class,
    ''' however low, is logged as a Critical block with every field of the message.
    ''' </summary>
    Protected Sub proFillError(ByVal sErrorSource As String, ByVal iErrorNumber As Integer, ByVal byErrorState As Byte, ByVal byErrorClass As Byte, ByVal sErrorServer As String, ByVal sErrorMessage As String, ByVal sErrorProcedure As String, ByVal iErrorLineNumber As Integer)
      If byErrorClass = 0 Then
        'Log di informazione
        BaseApp.Current.GlobalLogger.AppendLine(AREA, enGlobalLoggerSeverity.Info, sErrorMessage)
      Else
        Dim Info As New Dictionary(Of Object, Object) From {
          {"Class", byErrorClass},
          {"LineNumber", iErrorLineNumber},
          {"Message", sErrorMessage},
          {"Number", iErrorNumber},
          {"Procedure", sErrorProcedure},
          {"Server", sErrorServer},
          {"Source", sErrorSource},
          {"State", byErrorState}
        }

        'Log di errore
        BaseApp.Current.GlobalLogger.AppendLine(AREA, enGlobalLoggerSeverity.Critical, "_____ Error _____")
        BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Critical, Info)
        BaseApp.Current.GlobalLogger.AppendLine(AREA)
      End If
    End Sub

    ''' <summary>
    ''' Takes the connection's database offline and detaches it from the server, freeing its files
    ''' for copying. A failure surfaces as an exception; when both commands run, it returns True.
    ''' </summary>
    Public Function DetachDatabase() As Boolean
      Dim sDBFile As String = String.Empty
      Dim sConnectionString As String = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("DetachDatabase").ConnectionString
      Using conn As New System.Data.SqlClient.SqlConnection(sConnectionString)
        conn.Open()
        ' The name is the one the server gave the connection's database; the commands run from
        ' master, since a database cannot be taken offline through a connection that uses it.
        sDBFile = conn.Database
        conn.ChangeDatabase("master")
        Dim cmd As System.Data.SqlClient.SqlCommand = conn.CreateCommand()
        ' Brackets are doubled as in the T-SQL restore; ROLLBACK IMMEDIATE ends other sessions'
        ' work instead of waiting.
        cmd.CommandText = String.Format("ALTER DATABASE [{0}] SET OFFLINE WITH ROLLBACK IMMEDIATE", sDBFile.Replace("]", "]]"))
        cmd.ExecuteNonQuery()
        cmd.CommandText = "exec sp_detach_db @dbname"
        ' The parameter is added only after the offline command ran, so that command carried none.
        cmd.Parameters.Add("@dbname", SqlDbType.NVarChar).Value = sDBFile
        cmd.ExecuteNonQuery()
      End Using
      Return True
    End Function

    Public Function CreateDatabase() As Boolean
      Return False
    End Function

#End Region

#Region " Events "

    ''' <summary>
    ''' Forwards an SMO completion message to proFillError only when it carries an error object;
    ''' other argument types are ignored.
    ''' </summary>
    Private Sub BackupRestoreBase_Complete(ByVal sender As Object, ByVal e As System.EventArgs)
      If TypeOf e Is Microsoft.SqlServer.Management.Common.ServerMessageEventArgs Then
        With DirectCast(e, Microsoft.SqlServer.Management.Common.ServerMessageEventArgs)
          If .Error IsNot Nothing Then
            proFillError(.Error.Source, .Error.Number, .Error.State, .Error.Class, .Error.Server, .Error.Message, .Error.Procedure, .Error.LineNumber)
          End If
        End With
      End If
    End Sub

    Private Sub BackupRestoreBase_Information(ByVal sender As Object, ByVal e As System.EventArgs)
      If TypeOf e Is Microsoft.SqlServer.Management.Common.ServerMessageEventArgs Then
        With DirectCast(e, Microsoft.SqlServer.Management.Common.ServerMessageEventArgs)
          If .Error IsNot Nothing Then
            proFillError(.Error.Source, .Error.Number, .Error.State, .Error.Class, .Error.Server, .Error.Message, .Error.Procedure, .Error.LineNumber)
          End If
        End With
      End If
    End Sub

    ''' <summary>
    ''' Only the attached error is logged; the percentage itself is not recorded.
    ''' </summary>
    Private Sub BackupRestoreBase_PercentComplete(ByVal sender As Object, ByVal e As System.EventArgs)
      If TypeOf e Is SMO.PercentCompleteEventArgs Then
        With DirectCast(e, SMO.PercentCompleteEventArgs)
          If .Error IsNot Nothing Then
            proFillError(.Error.Source, .Error.Number, .Error.State, .Error.Class, .Error.Server, .Error.Message, .Error.Procedure, .Error.LineNumber)
          End If
        End With
      End If
    End Sub

    ''' <summary>
    ''' Each non-null SqlError in the collection goes to proFillError; a message with no errors is
    ''' logged as text at Info, followed by a blank line.
    ''' </summary>
    Private Sub Connection_InfoMessage(ByVal sender As Object, ByVal E As SqlClient.SqlInfoMessageEventArgs)
      If E.Errors IsNot Nothing AndAlso E.Errors.Count > 0 Then
        For Each oError As SqlClient.SqlError In E.Errors
          If oError IsNot Nothing Then
            proFillError(oError.Source, oError.Number, oError.State, oError.Class, oError.Server, oError.Message, oError.Procedure, oError.LineNumber)
          End If
        Next
      Else 'Log di informazione
        BaseApp.Current.GlobalLogger.AppendLine(AREA, enGlobalLoggerSeverity.Info, E.Message)
        BaseApp.Current.GlobalLogger.AppendLine(AREA)
      End If
    End Sub

#End Region

  End Class

End Namespace
