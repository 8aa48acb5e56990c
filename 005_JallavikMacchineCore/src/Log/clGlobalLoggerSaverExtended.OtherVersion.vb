' Saves a logger's buffered text either to a file or to a SQL Server table, depending on
' SaverDestination. Save picks the destination and clears the buffer size only after a successful
' write. On the database path, the first save inserts one row and reads back its ID. Later saves
' append the new buffer text to that same row. Changing the connection string forgets the
' remembered ID, so the next save starts a new row.
Imports System.IO

Imports System.Data.SqlClient
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App

Namespace Log

    Public Class clGlobalLoggerSaverExtended
        Inherits clGlobalLoggerSaver

        ''' <summary>
        ''' Integer.MinValue means no row has been written yet; any negative value makes
        ''' proSaveToDataBase insert rather than update.
        ''' </summary>
        Private iCurrentID As Integer = Integer.MinValue

        ReadOnly Property CurrentID As Integer
            Get
                Return iCurrentID
            End Get
        End Property

        ''' <summary>
        ''' Assigning a value that differs from the stored one resets iCurrentID, so later saves
        ''' insert into the new database instead of updating an ID that belongs to the old one.
        ''' </summary>
        Public Property ConnectionString

        Get
            Return sConnectionString
        End Get

        Set(value)
            If (value <> sConnectionString) Then
                sConnectionString = value
                iCurrentID = Integer.MinValue
            End If
        End Set

        End Property

#Region "Save"

        ''' <summary>
        ''' When throwIfError is False, an exception yields False and its message is appended to
        ''' Buffer, so it is written on the next attempt. When True, the exception propagates and
        ''' the Finally still runs with boReturn False. A destination other than "FILE" or "DB" also
        ''' returns False.
        ''' </summary>
        Public Overrides Function Save(ByVal throwIfError As Boolean) As Boolean
            Dim boReturn As Boolean = False
            Try
                If (SaverDestination = "FILE") Then
                    boReturn = Me.proSaveToFile()
                ElseIf (SaverDestination = "DB") Then
                    boReturn = Me.proSaveToDataBase()
                End If
            Catch ex As Exception When Not throwIfError
                boReturn = False
                Buffer.AppendFormat("clGlobalLoggerSaverExtended.Save raised exception '{0}'", ex.Message)
            Finally
                ' BufferSize is reset only on success, so a failed or skipped save keeps the count
                ' for the next call.
                If (boReturn) Then
                    BufferSize = 0
                End If
            End Try
            Return boReturn
        End Function

#End Region

#Region "Save - Impl"

        ''' <summary>
        ''' Returns False without touching the database when the connection string is empty or the
        ''' event manager is in silent mode.
        ''' </summary>
        Protected Overridable Function proSaveToDataBase() As Boolean
            Dim boReturn As Boolean = False

            If (Not String.IsNullOrEmpty(ConnectionString)) Then
                If ( _
                 Not BaseApp.Current.EventMan.SilentMode) Then
                    Dim RowsAffected As Integer = 0
                    ' A negative CurrentID means this logger has no row yet, so a new one is
                    ' inserted.
                    If (CurrentID < 0) Then
                        'insert new record
                        Dim sSQL As String = _
                         " INSERT INTO fraImportExportLog " & _
                             " ( dtStamp, DS, AppCI, ComputerCI, UserCI ) " & _
                            " VALUES " & _
                             " ( @dtStamp, @DS, @AppCi, @ComputerCI, @UserCI ) "
                        Dim sAppCI As String = _
                         BaseApp.Current.WindowsTitle
                        Dim sComputerCI As String = _
                         My.Computer.Name &
                         " - " &
                         My.Computer.Info.OSFullName
                        Dim sUserCI As String = _
                         BaseApp.Current.EventMan.UserCI
                        ' An unset SessionDate (Date.MinValue) falls back to the session start
                        ' date.
                        Dim dtStamp As Date = _
                         If(SessionDate = Date.MinValue, _
                         BaseApp.Current.EventMan.StartSessionDate, _
                         SessionDate)
                        Dim DS As String = _
                         Buffer.ToString()

                        ' Truncation happens before both the INSERT and the SELECT, so both
                        ' statements send identical values and the lookup can match the row just
                        ' written.
                        If sAppCI.Length > 100 Then sAppCI = sAppCI.Substring(0, 100)
                        If sComputerCI.Length > 255 Then sComputerCI = sComputerCI.Substring(0, 255)
                        If sUserCI.Length > 255 Then sUserCI = sUserCI.Substring(0, 255)

                        Using oConn As New SqlConnection(ConnectionString)
                            oConn.Open()
                            Using oCommand As New SqlCommand(sSQL, oConn)
                                oCommand.Parameters.AddWithValue("@dtStamp", dtStamp)
                                oCommand.Parameters.AddWithValue("@DS", DS)
                                oCommand.Parameters.AddWithValue("@AppCI", sAppCI)
                                oCommand.Parameters.AddWithValue("@ComputerCI", sComputerCI)
                                oCommand.Parameters.AddWithValue("@UserCI", sUserCI)
                                RowsAffected = _
                                 oCommand.ExecuteNonQuery()
                            End Using
                            ' The new ID is found by matching every inserted value and taking the
                            ' highest ID. If identical rows already exist, the most recent one
                            ' wins.
                            If (RowsAffected > 0) Then
                                Dim sSQL2 As String = _
                                " SELECT TOP 1 ID " & _
                                 "FROM fraImportExportLog " & _
                                  "WHERE " & _
                                  " dtStamp = @dtStamp AND " & _
                                  " DS = @DS AND " & _
                                  " AppCI = @AppCI AND " & _
                                  " ComputerCI = @ComputerCI AND " & _
                                  " UserCI = @UserCI " & _
                                " ORDER BY ID DESC "
                                Dim ID As Object = Nothing
                                Using oCommand As New SqlCommand(sSQL2, oConn)
                                    oCommand.Parameters.AddWithValue("@dtStamp", dtStamp)
                                    oCommand.Parameters.AddWithValue("@DS", DS)
                                    oCommand.Parameters.AddWithValue("@AppCI", sAppCI)
                                    oCommand.Parameters.AddWithValue("@ComputerCI", sComputerCI)
                                    oCommand.Parameters.AddWithValue("@UserCI", sUserCI)
                                    ID = oCommand.ExecuteScalar()
                                End Using

                                ' If no numeric ID comes back, iCurrentID stays negative and the
                                ' next save inserts another row.
                                If ((Not ID Is Nothing) AndAlso _
                                    (IsNumeric(ID))) Then
                                    iCurrentID = ID
                                End If
                            End If
                        End Using
                    Else
                        'update existing record
                        Dim sSQL As String = _
                             " UPDATE fraImportExportLog " & _
                                " SET DS .WRITE (@NewCache, NULL, 0) " & _
                              " WHERE ID = @CurrentID "
                        ' .WRITE with a NULL offset appends @NewCache to the end of DS. For
                        ' example, a stored "A" plus a buffer "B" becomes "AB", so the row
                        ' accumulates each saved buffer in order.
                        Using oConn As New SqlConnection(ConnectionString)
                            oConn.Open()
                            Using oCommand As New SqlCommand(sSQL, oConn)
                                oCommand.Parameters.AddWithValue("@NewCache", Buffer.ToString())
                                oCommand.Parameters.AddWithValue("@CurrentID", CurrentID)
                                RowsAffected = _
                                    oCommand.ExecuteNonQuery()
                            End Using
                        End Using
                    End If

                    ' Success means at least one row was inserted or updated. An update whose ID
                    ' no longer exists affects zero rows and returns False.
                    boReturn = (RowsAffected > 0)
                End If

            End If

            Return boReturn
        End Function

#End Region


        ''' <summary>
        ''' The base constructor is passed True, so subscription to the logger is left to it.
        ''' </summary>
        Public Sub New(ByRef cLoggerNew As clGlobalLogger)
            MyBase.New(cLoggerNew, True)
        End Sub

        Protected Sub New(ByRef cLoggerNew As clGlobalLogger, _
                          ByVal boAutoSubscribe As Boolean)
            MyBase.New(cLoggerNew, _
                       boAutoSubscribe)
        End Sub

        ''' <summary>
        ''' The base is told not to subscribe, so ConnectionString is set before Subscribe and the
        ''' saver is never registered without its connection. With a null logger, neither step
        ''' happens.
        ''' </summary>
        Public Sub New(ByRef cLoggerNew As clGlobalLogger, _
                       sConnectionStringNew As String)
            MyBase.New(cLoggerNew, _
                       False)

            If (Not cLoggerNew Is Nothing) Then
                Me.ConnectionString = sConnectionStringNew
                cLoggerNew.Subscribe(Me)
            End If
        End Sub

    End Class

End Namespace
