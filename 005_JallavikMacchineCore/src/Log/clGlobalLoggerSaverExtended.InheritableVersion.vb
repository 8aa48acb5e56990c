' Saves a logger's buffered text either to a file or to a SQL Server table. Save picks the path
' from SaverDestination. The first database save inserts a row, then looks it up to remember its
' ID. Later saves append the buffer to that row's DS column instead. Changing ConnectionString
' forgets the ID, so the next save inserts a fresh row. A successful save sets BufferSize to zero.
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Datasets

Imports System.Data.SqlClient
Imports Jallavik.Framework.App

Namespace Log

    Public Class clGlobalLoggerSaverExtended
        Inherits clGlobalLoggerSaver


        ''' <summary>
        ''' Integer.MinValue means no row has been written yet; any negative value makes
        ''' proSaveToDataBase insert rather than update.
        ''' </summary>
        Protected iCurrentID As Integer = Integer.MinValue
        Public ReadOnly Property CurrentID() As Integer
            Get
                Return iCurrentID
            End Get
        End Property


        Public Property ConnectionString() As Object
            Get
                Return sConnectionString
            End Get
            Set(ByVal value As Object)
                ' The ID resets only when the value really changes, so assigning the same string
                ' again keeps appending to the current row.
                If value <> sConnectionString Then
                    sConnectionString = value
                    iCurrentID = Integer.MinValue
                End If
            End Set
        End Property

        ''' <summary>
        ''' A destination other than "FILE" or "DB" does nothing and returns False.
        ''' </summary>
        Public Overrides Function [Save](throwIfError As Boolean) As Boolean
            Dim boSaveDone As Boolean = False

            Try
                If SaverDestination = "FILE" Then
                    boSaveDone = proSaveToFile()

                ElseIf SaverDestination = "DB" Then

                    boSaveDone = proSaveToDataBase()


                End If
            Catch ex As Exception When Not throwIfError
                ' The exception is swallowed only when throwIfError is False; otherwise it
                ' propagates after Finally runs. Its message is appended to Buffer, so it becomes
                ' part of the logged text.
                boSaveDone = False
                Buffer.AppendFormat("clGlobalLoggerSaverExtended.Save raised exception '{0}'", ex.Message)
            Finally
                ' BufferSize is reset only after a confirmed save; a failed or skipped save leaves
                ' it unchanged.
                If boSaveDone Then BufferSize = 0
            End Try

            Return boSaveDone

        End Function

        ''' <summary>
        ''' Returns False without touching the database when ConnectionString is empty or the event
        ''' manager is in silent mode.
        ''' </summary>
        Protected Overridable Function proSaveToDataBase() As Boolean
            Dim boSaveDone As Boolean = False
            If Not String.IsNullOrEmpty(ConnectionString) Then
                If Not BaseApp.Current.EventMan.SilentMode Then
                    Dim iRowsAffected As Integer = 0


                    If CurrentID < 0 Then 'Insert

                        Const sSqlInsert As String =
                            " INSERT INTO fraImportExportLog " &
                            " ( dtStamp, DS, AppCI, ComputerCI, UserCI ) " &
                            " VALUES " &
                            " ( @dtStamp, @DS, @AppCi, @ComputerCI, @UserCI ) "
                        Dim sAppCI As String = BaseApp.Current.WindowsTitle
                        Dim sComputerCI As String = My.Computer.Name & " - " & My.Computer.Info.OSFullName
                        Dim sUserCI As String = BaseApp.Current.EventMan.UserCI
                        ' A SessionDate equal to Nothing (the default Date) falls back to the
                        ' event manager's session start date.
                        Dim dtSessionDate As Date = If(SessionDate = Nothing, BaseApp.Current.EventMan.StartSessionDate, SessionDate)
                        Dim sDS As String = Buffer.ToString
                        ' Values are cut to the column widths: a 300-character computer string
                        ' keeps its first 255 characters, and the application title is cut to 100.
                        If sAppCI.Length > 100 Then sAppCI = sAppCI.Substring(0, 100)
                        If sComputerCI.Length > 255 Then sComputerCI = sComputerCI.Substring(0, 255)
                        If sUserCI.Length > 255 Then sUserCI = sUserCI.Substring(0, 255)


                        'Insert Query
                        Using oConn As New SqlConnection(ConnectionString)
                            oConn.Open()
                            Using oCommand As New SqlCommand(sSqlInsert, oConn)
                                oCommand.Parameters.AddWithValue("@dtStamp", dtSessionDate)
                                oCommand.Parameters.AddWithValue("@DS", sDS)
                                oCommand.Parameters.AddWithValue("@AppCI", sAppCI)
                                oCommand.Parameters.AddWithValue("@ComputerCI", sComputerCI)
                                oCommand.Parameters.AddWithValue("@UserCI", sUserCI)
                                iRowsAffected = oCommand.ExecuteNonQuery()
                            End Using

                            ' The insert does not return the new key, so the row is found again by
                            ' matching every inserted value. When several rows match, ORDER BY ID
                            ' DESC picks the highest ID.
                            If iRowsAffected > 0 Then
                                Dim id As Object = Nothing

                                'Retrieve inserted row id
                                Const sSqlFindID As String =
                                    " SELECT TOP 1 ID FROM fraImportExportLog WHERE " &
                                    " dtStamp = @dtStamp AND " &
                                    " DS = @DS AND " &
                                    " AppCI = @AppCI AND " &
                                    " ComputerCI = @ComputerCI AND " &
                                    " UserCI = @UserCI " &
                                    " ORDER BY ID DESC "
                                Using oCommand As New SqlCommand(sSqlFindID, oConn)
                                    oCommand.Parameters.AddWithValue("@dtStamp", dtSessionDate)
                                    oCommand.Parameters.AddWithValue("@DS", sDS)
                                    oCommand.Parameters.AddWithValue("@AppCI", sAppCI)
                                    oCommand.Parameters.AddWithValue("@ComputerCI", sComputerCI)
                                    oCommand.Parameters.AddWithValue("@UserCI", sUserCI)
                                    id = oCommand.ExecuteScalar
                                End Using
                                ' If no numeric ID comes back, iCurrentID stays negative and the
                                ' next save inserts another row, yet this save still reports
                                ' success.
                                If id IsNot Nothing AndAlso IsNumeric(id) Then
                                    iCurrentID = CType(id, Integer)
                                End If

                            End If

                        End Using


                    Else 'Update

                        ' In SQL Server, .WRITE with a NULL offset appends @NewCache to the end of
                        ' DS and ignores the length argument, so only the new buffer text is sent.
                        Const sSqlUpdate As String =
                        " UPDATE fraImportExportLog " &
                        " SET DS .WRITE (@NewCache, NULL, 0) " &
                        " WHERE ID = @CurrentID "


                        'Update command
                        Using oConn As New SqlConnection(ConnectionString)
                            oConn.Open()
                            Using oCommand As New SqlCommand(sSqlUpdate, oConn)
                                oCommand.Parameters.AddWithValue("@NewCache", Buffer.ToString)
                                oCommand.Parameters.AddWithValue("@CurrentID", CurrentID)
                                iRowsAffected = oCommand.ExecuteNonQuery()
                            End Using
                        End Using

                    End If


                    ' True only when the insert or update touched a row; an update whose ID no
                    ' longer exists returns False.
                    boSaveDone = (iRowsAffected > 0)
                End If
            End If

            Return boSaveDone
        End Function

        ''' <summary>
        ''' Passes True to the base constructor, which presumably subscribes this saver to the
        ''' logger.
        ''' </summary>
        Public Sub New(ByRef cLoggerNew As clGlobalLogger)
            MyBase.New(cLoggerNew, True)
        End Sub
        Protected Sub New(ByRef cLoggerNew As clGlobalLogger, ByVal boAutoSubscribe As Boolean)
            MyBase.New(cLoggerNew, boAutoSubscribe)
        End Sub

        ''' <summary>
        ''' Passes False to the base constructor, then subscribes manually only after the connection
        ''' string is set. With a Nothing logger, neither the connection string is set nor any
        ''' subscription made.
        ''' </summary>
        Public Sub New(ByRef cLoggerNew As clGlobalLogger, ByVal sConnectionStringNew As String)
            MyBase.New(cLoggerNew, False)
            If cLoggerNew IsNot Nothing Then
                ConnectionString = sConnectionStringNew
                cLoggerNew.Subscribe(Me)
            End If
        End Sub

    End Class
End Namespace
