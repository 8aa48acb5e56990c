Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql

Namespace Jallavik.Framework.Core.Log


  ''' <summary>
  ''' Class clGlobalLoggerDisposableSimplyListener.
  ''' Simple Global log listener with logged data saved into class property named Buffer.
  ''' Useful when we want to detect when Global log is cleared and get always the last buffer log.
  ''' </summary>
  ''' <remarks></remarks>
  Public Class clGlobalLoggerDisposableSimplyListener : Implements IGlobalLoggerSimplyListener, IDisposable


    '
    ' Variables
    '
    Private cLogger As clGlobalLogger    ' Reference to the log object

    Private sEndOfLine As String         ' Endoline used to rendere every payload


    '
    ' Properties
    '

    ''' <summary>
    ''' Get / Set Parente Log object
    ''' </summary>
    ''' <value>Logger object</value>
    ''' <returns>Parent Logger object</returns>
    ''' <remarks></remarks>
    Public Overridable Property Logger As clGlobalLogger
      Get
        Return cLogger
      End Get
      Protected Set(value As clGlobalLogger)
        cLogger = value
      End Set
    End Property

    ''' <summary>
    ''' Get / Set The string used as line terminator.
    ''' Attenention: every terminator string character that are found previously into payload
    ''' are simply removed.
    ''' </summary>
    ''' <value>EndOfLine</value>
    ''' <returns>The line terminator</returns>
    ''' <remarks></remarks>
    Public Overridable Property EndOfLine As String
      Get
        Return sEndOfLine
      End Get
      Set(value As String)
        sEndOfLine = value
      End Set
    End Property

    ''' <summary>
    ''' Overrided in order to handle string returnd when Buffer object is null.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String
      ' Reads the field rather than Buffer, so ToString never allocates a buffer and returns empty
      ' until the first event.
      If (sbBuffer Is Nothing) Then
        Return String.Empty
      Else
        Return Me.sbBuffer.ToString
      End If

    End Function

    ''' <summary>
    ''' Get / Set Log buffer.
    ''' </summary>
    ''' <value>StringBuilder buffer</value>
    ''' <returns>StringBuilder buffer</returns>
    ''' <remarks></remarks>
    Private sbBuffer As StringBuilder
    Protected Overridable ReadOnly Property Buffer As StringBuilder
      Get
        ' Created lazily with an initial capacity of 1024 characters, and created again after each
        ' clear.
        If (sbBuffer Is Nothing) Then
          sbBuffer = New StringBuilder(1024 * 1)
        End If
        Return sbBuffer
      End Get
    End Property


    ''' <summary>
    ''' Get / Set the delegate to the function that will be executed when the log cleared event is sent
    ''' </summary>
    ''' <value>Delegate to function/method to exec</value>
    ''' <returns>Delegate to function/method to exec when log cleared event is sent</returns>
    ''' <remarks></remarks>
    Dim deleLogClearedDelegate As EventHandler(Of EventArgs(Of String))
    Public Overridable Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerSimplyListener.LogClearedDelegate
      Get
        Return deleLogClearedDelegate
      End Get
      Protected Set(value As EventHandler(Of EventArgs(Of String)))
        deleLogClearedDelegate = value
      End Set
    End Property

    ''' <summary>
    ''' Get / Set Minimal Importance tu care susceptible for this Target on Publisher side
    ''' </summary>
    ''' <value>Minimal importance to which suscept</value>
    ''' <returns>Minimal importance to which suscepting </returns>
    ''' <remarks></remarks>
    Dim byMinimalSeverity As enGlobalLoggerSeverity
    Public Overridable Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerSimplyListener.MinimalSeverity
      Get
        Return byMinimalSeverity
      End Get
      Protected Set(value As enGlobalLoggerSeverity)
        byMinimalSeverity = value
      End Set
    End Property

    ''' <summary>
    ''' Get / Set The targetArea
    ''' </summary>
    ''' <value>The String representing SubSystem or part of the App, Class or / and Entity, that is source of logged data result</value>
    ''' <returns>The String representing SubSystem or part of the App, Class or / and Entity, that is source of logged data result</returns>
    ''' <remarks></remarks>
    Dim sTargetArea As String
    Public Overridable Property TargetArea As String Implements IGlobalLoggerSimplyListener.TargetArea
      Get
        Return sTargetArea
      End Get
      Protected Set(value As String)
        sTargetArea = value
      End Set
    End Property

    ''' <summary>
    ''' Read only property. Return always false. Not usefull to use here.
    ''' </summary>
    ''' <value>True if must be applied the format mask to log output when logged; false if not  </value>
    ''' <returns>True if the format mask must be applied</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplyFormatMask As Boolean Implements IGlobalLoggerSimplyListener.ApplyFormatMask
      Get
        Return False
      End Get
    End Property

    ' Declaration
    '-------------
    ' Simply a variable of type EventHandler 
    ' parameter is object clgLogger that has triggered the event
    ' parameter is string containing formatted output for log to be saved 
    Dim deleLogEventTriggeredDelegate As LogEventTriggeredEventHandler(Of EventArgs(Of String))

    ''' <summary>
    ''' Get / Set the delegate to the function that will be executed when the "log event triggered" event is sent
    ''' </summary>
    ''' <value>Delegate to function/method to exec</value>
    ''' <returns>Delegate to function/method to exec when "log event triggered" event is sent</returns>
    ''' <remarks></remarks>
    Public Overridable Property LogEventTriggeredDelegate As LogEventTriggeredEventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerSimplyListener.LogEventTriggeredDelegate
      Get
        Return deleLogEventTriggeredDelegate
      End Get
      Protected Set(value As LogEventTriggeredEventHandler(Of EventArgs(Of String)))
        deleLogEventTriggeredDelegate = value
      End Set
    End Property

    '
    ' Methods
    '

    ' 
    ' Constructors
    '

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="cLoggerNew">Global Log instance object.</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef cLoggerNEW As clGlobalLogger)
      ' Reads the logger's MinimalSeverity, so the logger must not be Nothing here; only the
      ' three-argument constructor tolerates Nothing.
      Me.New(cLoggerNEW, cLoggerNEW.MinimalSeverity, String.Empty)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="cLoggerNew">Global Log instance object.</param>
    ''' <param name="byMinimalSeverityNEW">Minimal Importance on Publishers the listener is subscribing. </param>
    ''' <remarks></remarks>
    Public Sub New(ByRef cLoggerNEW As clGlobalLogger, ByVal byMinimalSeverityNEW As enGlobalLoggerSeverity)
      Me.New(cLoggerNEW, byMinimalSeverityNEW, String.Empty)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="cLoggerNew">Global Log instance object.</param>
    ''' <param name="sTargetAreaNEW">The String representing SubSystem or part of the App, Class or / and Entity, that is source of logged data result</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef cLoggerNEW As clGlobalLogger, ByVal sTargetAreaNEW As String)
      Me.New(cLoggerNEW, cLoggerNEW.MinimalSeverity, sTargetAreaNEW)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="cLoggerNew">Global Log instance object.</param>
    ''' <param name="byMinimalSeverityNEW">Minimal Importance on Publishers the listener is subscribing. </param>
    ''' <param name="sTargetAreaNEW">The String representing SubSystem or part of the App, Class or / and Entity, that is source of logged data result</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef cLoggerNEW As clGlobalLogger, ByVal byMinimalSeverityNEW As enGlobalLoggerSeverity,
                   ByVal sTargetAreaNEW As String)

      ' Variables assignment
      Me.cLogger = cLoggerNEW
      Me.byMinimalSeverity = byMinimalSeverityNEW
      Me.sTargetArea = sTargetAreaNEW
      Me.sbBuffer = Nothing

      Me.sEndOfLine = Environment.NewLine

      ' Without a logger no handlers are set and nothing subscribes, so the buffer stays empty.
      If (Me.cLogger IsNot Nothing) Then
        Me.LogClearedDelegate =
                              Sub(sender As Object, e As EventArgs(Of String))
                                If (Me.sbBuffer IsNot Nothing) Then
                                  ' A TargetArea containing ";" keeps the buffer across log
                                  ' clears, so text keeps accumulating. TargetArea must not be
                                  ' Nothing here, or Contains throws once a buffer exists.
                                  If Not Me.TargetArea.Contains(";") Then
                                    ' Cleared and then dropped; the next logged event recreates an
                                    ' empty buffer through the Buffer property.
                                    Me.Buffer.Clear()
                                    Me.sbBuffer = Nothing

                                  End If
                                End If
                              End Sub

        Me.LogEventTriggeredDelegate =
                              Sub(sender As Object, e As EventArgs(Of String))
                                ' Simply remember entity changed...

                                If Not String.IsNullOrEmpty(Me.EndOfLine) Then
                                  ' Each Environment.NewLine inside the payload becomes EndOfLine,
                                  ' and one more EndOfLine closes the entry. Example: EndOfLine
                                  ' "|" and payload "a" + NewLine + "b" give "a|b|".
                                  Me.Buffer.Append(e.Value.Replace(Environment.NewLine, Me.EndOfLine))
                                  Me.Buffer.Append(Me.EndOfLine)
                                Else
                                  ' With no EndOfLine the payload is appended as is, so
                                  ' consecutive entries are not separated.
                                  Me.Buffer.Append(e.Value)
                                End If
                              End Sub

        ' Both handlers are assigned first, so they are already set when the logger takes this
        ' listener.
        Me.cLogger.Subscribe(Me)

      End If

    End Sub

    '
    ' Disposable
    '
    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      If Not Me.disposedValue Then
        If disposing Then
          ' Handlers are dropped before unsubscribing, and the buffer is released, so ToString
          ' returns empty afterwards.
          Me.deleLogClearedDelegate = Nothing
          Me.deleLogEventTriggeredDelegate = Nothing
          If (Me.Logger IsNot Nothing) Then
            Me.Logger.UnSubscribe(Me)
          End If
          Me.sbBuffer = Nothing

        End If

      End If
      ' Set even when disposing is False, so any later call does nothing.
      Me.disposedValue = True

    End Sub


  End Class

  ''' <summary>
  ''' Class clGlobalLoggerSaverExtended.
  ''' </summary>
  ''' <remarks></remarks>
  Public Class clGlobalLoggerSaverExtended : Inherits clGlobalLoggerSaver

    '
    ' Variables
    '
    Private iCurrentID As Integer

    '
    ' Properties
    '

    ''' <summary>
    ''' Get / Set the current ID (primary key on the current referred SavedLog buffered row on database )
    ''' </summary>
    ''' <value>Current ID (primary key on the current referred SavedLog buffered row on database )</value>
    ''' <returns>Current ID (primary key on the current referred SavedLog buffered row on database )</returns>
    ''' <remarks></remarks>
    Public Overridable Property CurrentID As Integer
      Get
        Return Me.iCurrentID
      End Get
      Protected Set(ByVal value As Integer)
        Me.iCurrentID = value

      End Set

    End Property


    Dim cConnectionMan As clConnectionManager


    ''' <summary>
    ''' Get / Set Connection manager component that remember and provides DB connection by reading config file.
    ''' </summary>
    ''' <value>Connection manager used</value>
    ''' <returns>Connection manager object that remember and provides DB connection by reading config file.</returns>
    ''' <remarks></remarks>
    Public Property ConnectionMan As clConnectionManager
      Get
        Return Me.cConnectionMan
      End Get
      Set(value As clConnectionManager)
        If Me.cConnectionMan IsNot value Then
          Me.cConnectionMan = value
          ' Switching to another manager resets CurrentID, so the next DB save inserts a new row
          ' instead of appending to a row in the previous database. Assigning the same instance
          ' keeps the ID.
          Me.CurrentID = Integer.MinValue

        End If
      End Set
    End Property

    '
    ' Methods
    '

    ''' <summary>
    ''' Save Log buffer on Raneged SaverDestination media file or media DataBase, returning true if success
    ''' </summary>
    ''' <param name="throwIfError">if "cause" and error at the Save operation, than Exception is trown back to the caller, otherwise the error is silently ignored</param>
    ''' <returns>True if success, false instead</returns>
    ''' <remarks></remarks>
    Public Overrides Function Save(ByVal throwIfError As Boolean) As Boolean
      Dim boReturn As Boolean = False

      Try
        ' If SaverDestination is "FILE" than use level base class representant
        ' otherwise save it into Database.
        If (Me.SaverDestination = "FILE") Then
          boReturn = Me.proSaveToFile()
        ElseIf (Me.SaverDestination = "DB") Then
          boReturn = Me.proSaveToDataBase

        End If


      Catch ex As Exception When (throwIfError = False)
        boReturn = False
        ' With throwIfError False the error is swallowed and its message goes into the buffer, so
        ' it is saved on a later attempt. With True it propagates after Finally runs.
        Me.Buffer.AppendFormat("clGlobalLoggerSaverExtended.Save raised exception '{0}'", ex.Message)

      Finally
        If (boReturn = True) Then
          ' Reset only after a successful save; a failed save leaves it unchanged.
          Me.BufferSize = 0

        End If

      End Try
      Return boReturn

    End Function

    ''' <summary>
    ''' That method do the real storing on DB.
    ''' Note: currently the "SpInsertLogAttivita" SPServ call is wrote into method code, not as stored procedure on DB.
    ''' </summary>
    ''' <returns>True if success, false instead</returns>
    ''' <remarks></remarks>
    Protected Overridable Function proSaveToDataBase() As Boolean
      Dim boReturn As Boolean = False
      Dim sCaches As String

      ' Without a connection manager, or in silent mode, nothing is written and False is returned.
      If ((ConnectionMan IsNot Nothing) AndAlso (BaseApp.Current.EventMan.SilentMode = False)) Then
        Dim iNumRowsAffected As Integer = 0
        ' One snapshot of the buffer feeds both the insert and the ID lookup, so both see the same
        ' text.
        sCaches = Me.Buffer.ToString()

        ' Use factory
        Dim dtSQL As DataToolsFactory = DataToolsFactory.Current(ConnectionMan.DatabaseType)

        ' CurrentID starts at Integer.MinValue, so the first save inserts a row and later saves
        ' append to that row.
        If (Me.CurrentID < 0) Then

          ' Do the insert and read Row Current ID
          Dim sSQL = " INSERT INTO fraImportExportLog " +
                     " ( dtStamp, DS, AppCI, ComputerCI, UserCI ) " +
                     " VALUES " +
                     " ( @dtStamp, @DS, @AppCi, @ComputerCI, @UserCI ) "

          Dim sAppCI As String = BaseApp.Current.WindowsTitle
          Dim sComputerCI As String = My.Computer.Name + " - " + My.Computer.Info.OSFullName
          Dim sUserCI As String = BaseApp.Current.EventMan.UserCI
          ' An unset SessionDate falls back to the session start date.
          Dim dtSessionDate As Date = If(Me.SessionDate = Nothing, BaseApp.Current.EventMan.StartSessionDate, Me.SessionDate)

          ' Set length limitation
          If (sAppCI.Length > 100) Then
            sAppCI = sAppCI.Substring(0, 100)
          End If

          If (sComputerCI.Length > 255) Then
            sComputerCI = sComputerCI.Substring(0, 255)
          End If

          If (sUserCI.Length > 255) Then
            sUserCI = sUserCI.Substring(0, 255)
          End If

          ' Open Connection
          Using dbConnect As System.Data.Common.DbConnection = dtSQL.Activate(Of System.Data.Common.DbConnection)(ConnectionMan.MyConnection("clGlobalLoggerSaverExtended").ConnectionString)
            dbConnect.Open()


            ' Open and exec Command
            Using sqlCommand As System.Data.Common.DbCommand = dtSQL.Activate(Of System.Data.Common.DbCommand)(sSQL, dbConnect)
              ' Add parameters
              Dim params As System.Data.Common.DbParameter() =
                {dtSQL.Activate(Of System.Data.Common.DbParameter)("@dtStamp", dtSessionDate),
                 dtSQL.Activate(Of System.Data.Common.DbParameter)("@DS", sCaches),
                 dtSQL.Activate(Of System.Data.Common.DbParameter)("@AppCI", sAppCI),
                 dtSQL.Activate(Of System.Data.Common.DbParameter)("@ComputerCI", sComputerCI),
                 dtSQL.Activate(Of System.Data.Common.DbParameter)("@UserCI", sUserCI)}
              sqlCommand.Parameters.AddRange(params)

              ' Do Exec
              iNumRowsAffected = sqlCommand.ExecuteNonQuery
            End Using


            ' Read CurrentID
            If (iNumRowsAffected > 0) Then


              ' The insert returns no key, so the row is found again by its five values; if
              ' identical rows exist, the highest ID is taken.
              sSQL = " SELECT TOP 1 ID FROM fraImportExportLog" +
                     " WHERE " +
                     " dtStamp = @dtStamp AND " +
                     " DS = @DS AND " +
                     " AppCI = @AppCI AND " +
                     " ComputerCI = @ComputerCI AND " +
                     " UserCI = @UserCI " +
                     " ORDER BY ID DESC "
              Dim oCurrentID = Nothing
              ' Open and exec Command
              Using sqlCommand As System.Data.Common.DbCommand = dtSQL.Activate(Of System.Data.Common.DbCommand)(sSQL, dbConnect)
                ' Add parameters
                Dim params As System.Data.Common.DbParameter() =
{dtSQL.Activate(Of System.Data.Common.DbParameter)("@dtStamp", dtSessionDate),
 dtSQL.Activate(Of System.Data.Common.DbParameter)("@DS", sCaches),
 dtSQL.Activate(Of System.Data.Common.DbParameter)("@AppCI", sAppCI),
 dtSQL.Activate(Of System.Data.Common.DbParameter)("@ComputerCI", sComputerCI),
 dtSQL.Activate(Of System.Data.Common.DbParameter)("@UserCI", sUserCI)}
                sqlCommand.Parameters.AddRange(params)

                ' ExecuteScalar returns Nothing when no row matches.
                oCurrentID = sqlCommand.ExecuteScalar()
              End Using
              ' If no numeric ID comes back, CurrentID stays negative and the next save inserts
              ' another row, while this save still counts as successful.
              If ((oCurrentID IsNot Nothing) AndAlso (IsNumeric(oCurrentID))) Then
                Me.CurrentID = CType(oCurrentID, Integer)

              End If

            End If

            ' Close  cn
            If (dbConnect.State = ConnectionState.Open) Then
              dbConnect.Close()

            End If

          End Using


        Else
          ' Do the Update
          Dim sSQL = " UPDATE fraImportExportLog " +
                     " SET DS .WRITE (@NewCache, NULL, 0) " +
                     " WHERE ID = @CurrentID "

          ' Open Connection
          Using dbConnect As System.Data.Common.DbConnection = dtSQL.Activate(Of System.Data.Common.DbConnection)(
              ConnectionMan.MyConnection("clGlobalLoggerSaverExtended").ConnectionString)
            dbConnect.Open()


            ' Open and exec Command
            Using sqlCommand As System.Data.Common.DbCommand = dtSQL.Activate(Of System.Data.Common.DbCommand)(sSQL, dbConnect)
              ' Add parameters
              Dim params As System.Data.Common.DbParameter() =
                {dtSQL.Activate(Of System.Data.Common.DbParameter)("@NewCache", sCaches),
                 dtSQL.Activate(Of System.Data.Common.DbParameter)("@CurrentID", Me.CurrentID)}
              sqlCommand.Parameters.AddRange(params)

              ' Do Exec
              iNumRowsAffected = sqlCommand.ExecuteNonQuery
            End Using

            ' Close  cn
            If (dbConnect.State = ConnectionState.Open) Then
              dbConnect.Close()

            End If

          End Using
        End If

        ' Success means at least one row was affected. An update whose ID no longer exists returns
        ' False and keeps CurrentID, so later updates target the same ID.
        boReturn = (iNumRowsAffected > 0)

      End If

      Return boReturn

    End Function

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef cLoggerNew As clGlobalLogger)
      ' Subscribes during base construction.
      Me.New(cLoggerNew, True)


    End Sub


    ''' <summary>
    ''' Protected constructor for allowing to suppress suscribe when instantiate.
    ''' </summary>
    ''' <param name="cLoggerNew"></param>
    ''' <remarks></remarks>
    Protected Sub New(ByRef cLoggerNew As clGlobalLogger, ByVal boAutoSubscribe As Boolean)
      MyBase.New(cLoggerNew, boAutoSubscribe)

      '
      ' Variables assignment part
      '
      Me.iCurrentID = Integer.MinValue

    End Sub

    ''' <summary>
    ''' DB Constructor
    ''' </summary>
    ''' <param name="cLoggerNew"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef cLoggerNew As clGlobalLogger, cConnectionManNew As clConnectionManager)
      ' Passes False so the subscription happens only after the connection manager is stored. If
      ' the logger is Nothing, the manager is not stored either and DB saves return False.
      Me.New(cLoggerNew, False)

      If (cLoggerNew IsNot Nothing) Then
        ' The field is set directly, so CurrentID keeps the Integer.MinValue set by the protected
        ' constructor.
        Me.cConnectionMan = cConnectionManNew
        ' Subscribe this instance as listener of cLoggerNew
        cLoggerNew.Subscribe(Me)

      End If

    End Sub

  End Class


End Namespace
