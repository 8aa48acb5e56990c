' Writes a global logger's buffer either to a file or to a SQL Server table, chosen by
' SaverDestination when Save is called. For the database, the first successful save inserts a row
' into fraImportExportLog with the buffer text plus application, computer and user details, then
' looks up that row's ID and keeps it in iCurrentID. Later saves append each new buffer to the
' same row's DS column instead of inserting. Changing ConnectionString clears the remembered ID,
' so the next save starts a fresh row.
Imports System.Data.SqlClient

Namespace Log
''' ----------------------------------------------------------------------------
''' <summary>
''' clGlobalLoggerSaverExtended estende logger saver precedente, aggiungendo funzionalità
''' di input system events 30/06/2019
''' </summary>
''' ----------------------------------------------------------------------------
Public Class clGlobalLoggerSaverExtended
    Inherits Jallavik.Framework.Core.Log.clGlobalLoggerSaver

    ''' <summary>
    ''' Integer.MinValue means no row exists yet; any negative value makes proSaveToDataBase insert
    ''' instead of update.
    ''' </summary>
    Private iCurrentID As Integer = Integer.MinValue
    ReadOnly Property CurrentID As Integer
        Get
            Return iCurrentID
        End Get
    End Property

    Private sConnectionString As String
    ''' <summary>
    ''' Declared without a type, so it is Object. Assigning a different string resets iCurrentID
    ''' because the stored ID belongs to the previous database; the same string keeps it.
    ''' </summary>
    Property ConnectionString
        Get
            Return sConnectionString
        End Get
        Set(value)
            If value <> sConnectionString Then
                sConnectionString = value
                iCurrentID = Integer.MinValue
            End If
        End Set
    End Property

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Lancia il salvataggio in proSaveToFile o in proSaveToDataBase se DB o file definito
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public Overrides Function Save(throwIfError As Boolean) As Boolean
        ' Stays False when SaverDestination is neither "FILE" nor "DB", so such a saver reports
        ' failure.
        Dim boRet As Boolean = False
        ' The filter catches only when throwIfError is False, appending the message to Buffer;
        ' otherwise the exception propagates and, with boRet still False, Finally leaves
        ' BufferSize alone.
        Try
            If SaverDestination = "FILE" Then
                boRet = proSaveToFile()
            ElseIf SaverDestination = "DB" Then
                boRet = proSaveToDataBase()
            End If
        Catch ex As Exception When throwIfError = False
            boRet = False
            Buffer.AppendFormat("clGlobalLoggerSaverExtended.Save raised exception '{0}'", ex.Message)
        Finally
            ' BufferSize is zeroed only after a successful save; after a failure it is left as it
            ' was.
            If (boRet) Then
                BufferSize = 0
            End If
        End Try
        Return boRet
    End Function

    Protected Overridable Function proSaveToDataBase() As Boolean
        Dim intNRowsResult As Integer = 0
        Dim boRet As Boolean = False
        ' Returns False without writing when no connection string is set or the event manager is
        ' in silent mode.
        If Not String.IsNullOrEmpty(ConnectionString) AndAlso Not Framework.App.BaseApp.Current.EventMan.SilentMode Then
            If CurrentID < 0 Then
                Dim sNewScript As String = " INSERT INTO fraImportExportLog " &
                                           " ( dtStamp, DS, AppCI, ComputerCI, UserCI ) " &
                                           " VALUES " &
                                           " ( @dtStamp, @DS, @AppCi, @ComputerCI, @UserCI ) "
                Dim sAppCI As String = Framework.App.BaseApp.Current.WindowsTitle
                Dim sComputerCI As String = String.Concat(My.Computer.Name, " - ", My.Computer.Info.OSFullName)
                Dim sUserCI As String = Framework.App.BaseApp.Current.EventMan.UserCI
                ' A SessionDate equal to Nothing is the default DateTime; then the event manager's
                ' session start date is used.
                Dim dtStamp As DateTime = If(SessionDate = Nothing, Framework.App.BaseApp.Current.EventMan.StartSessionDate, SessionDate)
                Dim sCache As String = Buffer.ToString()
                ' A 300-character value keeps its first 255 (100 for AppCI); the truncated values
                ' are reused in the ID lookup so its WHERE clause matches the inserted row.
                If sAppCI.Length > 100 Then
                    sAppCI = sAppCI.Substring(0, 100)
                End If
                If sComputerCI.Length > 255 Then
                    sComputerCI = sComputerCI.Substring(0, 255)
                End If
                If sUserCI.Length > 255 Then
                    sUserCI = sUserCI.Substring(0, 255)
                End If

                Using cn As New SqlConnection(ConnectionString)
                    cn.Open()
                    Using cmd As New SqlCommand(sNewScript, cn)
                        cmd.Parameters.AddWithValue("@dtStamp", dtStamp)
                        cmd.Parameters.AddWithValue("@DS", sCache)
                        cmd.Parameters.AddWithValue("@AppCI", sAppCI)
                        cmd.Parameters.AddWithValue("@ComputerCI", sComputerCI)
                        cmd.Parameters.AddWithValue("@UserCI", sUserCI)
                        intNRowsResult = cmd.ExecuteNonQuery()
                    End Using
                    ' The ID is found by matching every inserted value and taking the highest ID,
                    ' so among identical rows the newest wins. If nothing numeric comes back,
                    ' iCurrentID stays negative and the next save inserts again.
                    If intNRowsResult > 0 Then
                        ' recupera il codice assegnato
                        Dim sGetIDScript As String = " SELECT TOP 1 ID" &
                                                     " FROM fraImportExportLog" &
                                                     " WHERE " &
                                                     " dtStamp = @dtStamp AND " &
                                                     " DS = @DS AND " &
                                                     " AppCI = @AppCI AND " &
                                                     " ComputerCI = @ComputerCI AND " &
                                                     " UserCI = @UserCI " &
                                                     " ORDER BY ID DESC "
                        Dim oID As Object = Nothing
                        Using cmd As New SqlCommand(sGetIDScript, cn)
                            cmd.Parameters.AddWithValue("@dtStamp", dtStamp)
                            cmd.Parameters.AddWithValue("@DS", sCache)
                            cmd.Parameters.AddWithValue("@AppCI", sAppCI)
                            cmd.Parameters.AddWithValue("@ComputerCI", sComputerCI)
                            cmd.Parameters.AddWithValue("@UserCI", sUserCI)
                            oID = cmd.ExecuteScalar()
                        End Using
                        If oID IsNot Nothing AndAlso IsNumeric(oID) Then
                            iCurrentID = CInt(oID)
                        End If
                    End If
                End Using
            Else
                ' In SQL Server, .WRITE with a NULL offset appends to the end of the existing DS
                ' value, so each save adds only the current buffer.
                Dim sUpdateScript As String = " UPDATE fraImportExportLog " &
                                              " SET DS .WRITE (@NewCache, NULL, 0) " &
                                              " WHERE ID = @CurrentID "
                Using cn As New SqlConnection(ConnectionString)
                    cn.Open()
                    Using cmd As New SqlCommand(sUpdateScript, cn)
                        cmd.Parameters.AddWithValue("@NewCache", Buffer.ToString())
                        cmd.Parameters.AddWithValue("@CurrentID", CurrentID)
                        intNRowsResult = cmd.ExecuteNonQuery()
                    End Using
                End Using
            End If
            ' An update matching no row, for example a deleted ID, returns False without clearing
            ' the stored ID.
            boRet = (intNRowsResult > 0)
        End If

        Return boRet
    End Function


#Region " CONSTRUCTOR "

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Costructor: gli salva la configurazione
    ''' </summary>
    ''' <param name="cLoggerNew">l'istanza di clGlobalLogger a cui si appoggia</param>
    ''' ----------------------------------------------------------------------------
    Public Sub New(ByRef cLoggerNew As Framework.Core.Log.clGlobalLogger)
        ' Passes True so the base subscribes; ConnectionString stays unset, so database saves
        ' return False until it is assigned.
        MyBase.New(cLoggerNew, True)
    End Sub

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Costructor: gli salva la configurazione
    ''' </summary>
    ''' <param name="cLoggerNew">l'istanza di clGlobalLogger a cui si appoggia</param>
    ''' <param name="boAutoSubscribe">indica se sottoscriversi automaticamente o meno</param>
    ''' ----------------------------------------------------------------------------
    Protected Sub New(ByRef cLoggerNew As Framework.Core.Log.clGlobalLogger, boAutoSubscribe As Boolean)
        ' Lets derived classes choose whether the base constructor subscribes.
        MyBase.New(cLoggerNew, boAutoSubscribe)
    End Sub

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Costructor: gli salva la configurazione
    ''' </summary>
    ''' <param name="cLoggerNew">l'istanza di clGlobalLogger a cui si appoggia</param>
    ''' <param name="sConnectionStringNew">la stringa di connessione</param>
    ''' ----------------------------------------------------------------------------
    Public Sub New(ByRef cLoggerNew As Framework.Core.Log.clGlobalLogger, ByVal sConnectionStringNew As String)
        ' The base does not subscribe here; subscription follows after ConnectionString is set,
        ' and neither happens when cLoggerNew is Nothing.
        MyBase.New(cLoggerNew, False)
        If cLoggerNew IsNot Nothing Then
            ConnectionString = sConnectionStringNew
            cLoggerNew.Subscribe(Me)
        End If
    End Sub

#End Region

End Class
End Namespace
