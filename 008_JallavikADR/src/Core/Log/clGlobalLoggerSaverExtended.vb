' Extends the base log saver so that a save writes the buffer either to a file or to the
' fraImportExportLog table. The first database save inserts a row and reads back its ID; later
' saves append the buffer to that row's DS column. Changing the connection string resets the ID,
' so the next save starts a new row. A successful save resets BufferSize to zero.
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports System.IO
Imports Jallavik.Framework.App
Imports Jallavik.ADR.App


Namespace Core.Log

Public Class clGlobalLoggerSaverExtended : Inherits clGlobalLoggerSaver

    ''' <summary>
    ''' Integer.MinValue means no row yet; any negative value makes the next database save insert a
    ''' new row.
    ''' </summary>
    Private iCurrentID As Integer
    Private sConnectionString As String


    Public ReadOnly Property CurrentID() As Integer
        Get
            Return iCurrentID
        End Get
    End Property

    Public Property ConnectionString()
        Get
            Return sConnectionString
        End Get
        Set(ByVal value)
            ' Assigning the same string keeps the current row; a different string forces a new
            ' insert.
            If (value <> sConnectionString) Then
                sConnectionString = value
                iCurrentID = Integer.MinValue
            End If
        End Set
    End Property

#Region "Log Save Callbacks"
    Public Overrides Function Save(ByVal throwIfError As Boolean) As Boolean
        Dim boRet As Boolean = False

        Try
            ' Destinations are compared exactly, and any value other than "FILE" or "DB" leaves
            ' the result False.
            If (SaverDestination = "FILE") Then
                boRet = proSaveToFile()
            ElseIf (SaverDestination = "DB") Then
                boRet = proSaveToDataBase()
            End If
        Catch exc As Exception When (throwIfError = False)
            boRet = False
            Buffer.AppendFormat("clGlobalLoggerSaverExtended.Save raised exception '{0}'", _
                      exc.Message)
        Finally
            ' BufferSize is reset only after a successful save.
            If (boRet = True) Then
                BufferSize = 0
            End If
        End Try

        Return boRet
    End Function

    Protected Overridable Function proSaveToDataBase() As Boolean

        Dim boRet As Boolean = False
        Dim iRet As Integer = 0

        Dim sSQL As String


        ' Nothing is written without a connection string or while EventMan is silent, and the
        ' result is then False.
        If Not String.IsNullOrEmpty(ConnectionString) AndAlso
            Not BaseApp.Current.EventMan.SilentMode Then
            If (CurrentID < 0) Then
                sSQL = _
                    " INSERT INTO fraImportExportLog " & _
                    " ( dtStamp, DS, AppCI, ComputerCI, UserCI ) " & _
                    " VALUES " & _
                    " ( @dtStamp, @DS, @AppCi, @ComputerCI, @UserCI ) "

                Dim sAppCI As String = BaseApp.Current.WindowsTitle
                Dim sComputerCI As String = _
                    My.Computer.Name & " - " & My.Computer.Info.OSFullName
                Dim sUserCI As String = _
                    BaseApp.Current.EventMan.UserCI()
                ' When SessionDate is unset, the session start date is used instead.
                Dim dtStamp As Date = _
                    If(SessionDate = Nothing, _
                    BaseApp.Current.EventMan.StartSessionDate, SessionDate)
                Dim sDS As String = Buffer.ToString

                ' Values are cut to 100 or 255 characters, and the follow-up lookup binds the same
                ' cut values, so it matches the inserted row.
                If sAppCI.Length > 100 Then sAppCI = sAppCI.Substring(0, 100)
                If sComputerCI.Length > 255 Then sComputerCI = sComputerCI.Substring(0, 255)
                If sUserCI.Length > 255 Then sUserCI = sUserCI.Substring(0, 255)

                Using oConnect As New SqlClient.SqlConnection(ConnectionString)
                    oConnect.Open()

                    Using oCommand As New SqlClient.SqlCommand(sSQL, oConnect)
                        oCommand.Parameters.AddWithValue("@dtStamp", dtStamp)
                        oCommand.Parameters.AddWithValue("@DS", sDS)
                        oCommand.Parameters.AddWithValue("@AppCI", sAppCI)
                        oCommand.Parameters.AddWithValue("@ComputerCI", sComputerCI)
                        oCommand.Parameters.AddWithValue("@UserCI", sUserCI)
                        iRet = oCommand.ExecuteNonQuery()
                    End Using

                    ' The new ID is taken from the newest row whose five columns equal the values
                    ' just inserted.
                    If (iRet > 0) Then
                        sSQL = _
                            " SELECT TOP 1 ID FROM fraImportExportLog " & _
                            "WHERE " & _
                            " dtStamp = @dtStamp AND " & _
                            " DS = @DS AND " & _
                            " AppCI = @AppCI AND " & _
                            " ComputerCI = @ComputerCI AND " & _
                            " UserCI = @UserCI " & _
                            " ORDER BY ID DESC "

                        Dim vRet As Object = Nothing
                        Using oCommand As New SqlClient.SqlCommand(sSQL, oConnect)
                            oCommand.Parameters.AddWithValue("@dtStamp", dtStamp)
                            oCommand.Parameters.AddWithValue("@DS", sDS)
                            oCommand.Parameters.AddWithValue("@AppCI", sAppCI)
                            oCommand.Parameters.AddWithValue("@ComputerCI", sComputerCI)
                            oCommand.Parameters.AddWithValue("@UserCI", sUserCI)
                            vRet = oCommand.ExecuteScalar()
                        End Using

                        ' iCurrentID changes only when the result is numeric; otherwise it stays
                        ' negative and the next save inserts again.
                        If (vRet Is Nothing = False) AndAlso _
                                    IsNumeric(vRet) Then
                            iCurrentID = CInt(vRet)
                        End If
                    End If
                End Using
            Else
                ' .WRITE with a NULL offset appends @NewCache to the end of the existing DS value.
                sSQL = _
                    " UPDATE fraImportExportLog " & _
                    " SET DS .WRITE (@NewCache, NULL, 0) " & _
                    " WHERE ID = @CurrentID "

                Using oConnect As New SqlClient.SqlConnection(ConnectionString)
                    oConnect.Open()

                    Using oCommand As New SqlClient.SqlCommand(sSQL, oConnect)
                        oCommand.Parameters.AddWithValue("@NewCache", Buffer.ToString)
                        oCommand.Parameters.AddWithValue("@CurrentID", CurrentID)

                        iRet = oCommand.ExecuteNonQuery()
                    End Using
                End Using

            End If

            ' Success means the last statement affected at least one row, so an update to a
            ' missing ID returns False.
            boRet = (iRet > 0)
        End If

        Return boRet

    End Function
#End Region
    ''' <summary>
    ''' The base class is passed True, so this constructor subscribes automatically.
    ''' </summary>
    Public Sub New(ByRef cLoggerNew As clGlobalLogger)
        MyBase.New(cLoggerNew, True)
        iCurrentID = Integer.MinValue
    End Sub

    Protected Sub New(ByRef cLoggerNew As clGlobalLogger, ByVal boAutoSubscribe As Boolean)
        MyBase.New(cLoggerNew, boAutoSubscribe)
        iCurrentID = Integer.MinValue
    End Sub

    ''' <summary>
    ''' The base class is passed False; the saver subscribes itself only when a logger is given,
    ''' after the connection string is set.
    ''' </summary>
    Public Sub New(ByRef cLoggerNew As clGlobalLogger, _
                     ByVal sConnectionStringNew As String)
        MyBase.New(cLoggerNew, False)

        If (cLoggerNew Is Nothing = False) Then
            ConnectionString = sConnectionStringNew
            cLoggerNew.Subscribe(Me)
        End If
    End Sub

End Class
End Namespace
