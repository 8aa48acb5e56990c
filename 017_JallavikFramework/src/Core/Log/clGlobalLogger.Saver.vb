Imports Jallavik.Framework.App

Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' A logger saver which write down in a free text log file (".LOG") on a local or remote path
    ''' </summary>
    ''' <remarks>
    ''' In order to use it, you should call the "Subscribe" method because unless you specify the Auto Subscribe option in NEW() signature
    ''' </remarks>

    Public Class clGlobalLoggerSaver
        Implements IGlobalLoggerSimplyListener
        Implements IDisposable

        ''' <summary>Where the saver writes (the setting SaverMode of the logger): File writes each new entry to the log file, Database keeps the entries of the session until they are stored.</summary>
        Public Enum enMode As Byte
            File = enGlobalLoggerSaverMode.OnNewEntries
            Database = enGlobalLoggerSaverMode.SaverCurrentSessionMode
        End Enum

#Region " Private internals"

        ''' <summary>
        ''' Linked logger; every settings read and write, and the unsubscribe in Dispose, go through
        ''' it.
        ''' </summary>
        Private cLogger As clGlobalLogger

        Private sSaverDestination As String
        Private bySaverMode As enGlobalLoggerSaverMode
        ''' <summary>
        ''' Stored as a Byte, so at most 255 entries can be counted before a buffer-full save.
        ''' </summary>
        Private byBufferLimit As Byte

        Private sDefaultPath As String
        Private sFileName As String
        Private dtSessionDate As Date

        Private sbBuffer As System.Text.StringBuilder
        ''' <summary>
        ''' Counts entries, not characters; the BufferSize setter keeps it between 0 and
        ''' BufferLimit.
        ''' </summary>
        Private byBufferSize As Byte
        Private byMinimalSeverity As enGlobalLoggerSeverity
        Private sTargetArea As String

        Private deleCustomLogEventTriggeredDelegate As LogEventTriggeredEventHandler(Of EventArgs(Of String))

#End Region

        ''' <summary>
        ''' Gets the Logger reference
        ''' </summary>
        Public ReadOnly Property Logger() As clGlobalLogger
            Get
                Return cLogger
            End Get
        End Property

        ''' <summary>
        ''' Gets/Sets the save output
        ''' </summary>
        Public Overridable Property SaverDestination() As String
            Get
                Return sSaverDestination
            End Get
            Set(value As String)
                ' Stored upper-cased so the test against "FILE" in Save matches any casing, e.g.
                ' "file". Assigning Nothing throws; use String.Empty to clear it.
                sSaverDestination = value.ToUpperInvariant
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets the save mode
        ''' </summary>
        Public Overridable Property SaverMode() As enGlobalLoggerSaverMode
            Get
                Return bySaverMode
            End Get
            Set(value As enGlobalLoggerSaverMode)
                bySaverMode = value
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets the save mode
        ''' </summary>
        Public Overridable Property BufferLimit() As Byte
            Get
                Return byBufferLimit
            End Get
            Set(value As Byte)
                byBufferLimit = value
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets the current log file name
        ''' </summary>
        Public Overridable Property FileName() As String
            Get
                Return sFileName
            End Get
            Set(value As String)
                sFileName = value
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets the current session data
        ''' </summary>
        Public Overridable Property SessionDate() As Date
            Get
                Return dtSessionDate
            End Get
            Set(value As Date)
                dtSessionDate = value
            End Set
        End Property

        ''' <summary>
        ''' Sets the saver to the default values
        ''' </summary>
        Public Overridable Sub SetDefaultValues()
            SaverDestination = String.Empty
            SaverMode = enGlobalLoggerSaverMode.None
            ' Five entries until a buffer-full save.
            BufferLimit = 5
            If Logger IsNot Nothing Then MinimalSeverity = Logger.MinimalSeverity
            TargetArea = String.Empty
            ' The temp folder is used only to build a file name when FileName is empty at save
            ' time.
            sDefaultPath = My.Computer.FileSystem.SpecialDirectories.Temp
            ' An empty FileName makes the first save create a timestamped name, which is then kept
            ' for the rest of the session.
            FileName = String.Empty

        End Sub

        ''' <summary>
        ''' Loads saver's configuration from the linked logger
        ''' </summary>
        ''' <returns>TRUE if succeeded, FALSE otherwise</returns>
        Public Function LoadSettingsFromLogger() As Boolean
            Dim boResult As Boolean = False

            Try
                ' An upper bound of 6 gives seven slots, one for each settings key read below.
                Dim aValues(6) As Object

                ' Defaults go in first, so a key absent from the settings keeps its default
                ' instead of the previous value.
                Me.SetDefaultValues()

                ' clGlobalLoggerSettings lower-cases its keys, so these names match whatever
                ' casing was used when saving.
                aValues(0) = Me.Logger.Settings("SaverDestination")
                aValues(1) = Me.Logger.Settings("SaverMode")
                aValues(2) = Me.Logger.Settings("SaverBufferLimit")
                aValues(3) = Me.Logger.Settings("SaverMinimalSeverity")
                aValues(4) = Me.Logger.Settings("SaverTargetArea")
                aValues(5) = Me.Logger.Settings("SaverDefaultPath")
                aValues(6) = Me.Logger.Settings("SaverFileName")


                If aValues(0) IsNot Nothing Then Me.SaverDestination = aValues(0).ToString()
                ' IsNumeric skips stored values that are not numbers and leaves the default;
                ' numeric values of any type are converted by CType.
                If aValues(1) IsNot Nothing AndAlso IsNumeric(aValues(1)) Then Me.SaverMode = CType(aValues(1), enGlobalLoggerSaverMode)
                ' A number outside 0 to 255 makes CType throw; the catch then returns False and
                ' the remaining settings stay at their defaults.
                If aValues(2) IsNot Nothing AndAlso IsNumeric(aValues(2)) Then Me.BufferLimit = CType(aValues(2), Byte)
                If aValues(3) IsNot Nothing AndAlso IsNumeric(aValues(3)) Then Me.MinimalSeverity = CType(aValues(3), enGlobalLoggerSeverity)
                If aValues(4) IsNot Nothing Then Me.TargetArea = aValues(4).ToString()
                If aValues(5) IsNot Nothing Then sDefaultPath = aValues(5).ToString()
                If aValues(6) IsNot Nothing Then Me.FileName = aValues(6).ToString()

                boResult = True

            Catch ex As Exception
                boResult = False
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Saves saver's configuration to the linked logger
        ''' </summary>
        ''' <returns>TRUE if succeeded, FALSE otherwise</returns>
        Public Function SaveSettingsToLogger() As Boolean
            Dim boResult As Boolean = False

            Try


                If Not String.IsNullOrEmpty(Me.SaverDestination) Then
                    Me.Logger.Settings("SaverDestination") = Me.SaverDestination
                Else
                    ' Assigning Nothing removes the key from the settings store, so empty strings
                    ' are never persisted and load back as absent.
                    Me.Logger.Settings("SaverDestination") = Nothing
                End If

                ' Enums are stored as Byte numbers, so SaveToJSON writes plain numbers and the
                ' IsNumeric checks on load accept them back.
                Me.Logger.Settings("SaverMode") = CType(Me.SaverMode, Byte)
                Me.Logger.Settings("SaverBufferLimit") = CType(Me.BufferLimit, Byte)
                Me.Logger.Settings("SaverMinimalSeverity") = CType(Me.MinimalSeverity, Byte)

                If Not String.IsNullOrEmpty(Me.TargetArea) Then
                    Me.Logger.Settings("SaverTargetArea") = Me.TargetArea
                Else
                    Me.Logger.Settings("SaverTargetArea") = Nothing
                End If

                If Not String.IsNullOrEmpty(Me.sDefaultPath) Then
                    Me.Logger.Settings("SaverDefaultPath") = Me.sDefaultPath
                Else
                    Me.Logger.Settings("SaverDefaultPath") = Nothing
                End If

                If Not String.IsNullOrEmpty(Me.FileName) Then
                    Me.Logger.Settings("SaverFileName") = Me.FileName
                Else
                    Me.Logger.Settings("SaverFileName") = Nothing
                End If


                boResult = True

            Catch ex As Exception
                boResult = False
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Flushes buffer to the configured output
        ''' </summary>
        Public Overridable Function Save() As Boolean
            Return Save(False)
        End Function

        ''' <summary>
        ''' Flushes buffer to the configured output
        ''' </summary>
        Public Overridable Function Save(throwIfError As Boolean) As Boolean
            Dim boResult As Boolean = False

            Try

                ' Only "FILE" is handled; any other destination leaves boResult False, so the
                ' buffer is never cleared and keeps every entry.
                If Me.SaverDestination = "FILE" Then
                    boResult = proSaveToFile()
                End If

            Catch ex As Exception When Not throwIfError
                boResult = False
                Buffer.AppendFormat("clGlobalLoggerSaver.Save raised exception '{0}'", ex.Message)
            Finally
                ' Cleared only on success, so entries from a failed write stay buffered for the
                ' next attempt.
                If boResult Then Clear()
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Clears the buffer
        ''' </summary>
        Public Overridable Sub Clear()
            ' Setting BufferSize to zero is what empties the StringBuilder; see the BufferSize
            ' setter.
            BufferSize = 0
        End Sub

        ''' <summary>
        ''' Gets the memory buffer
        ''' </summary>
        Protected Overridable ReadOnly Property Buffer() As System.Text.StringBuilder
            Get
                ' Created on first use with room for 1024 characters; after Dispose drops it, any
                ' later access creates a new one.
                If sbBuffer Is Nothing Then sbBuffer = New System.Text.StringBuilder(1024)
                Return sbBuffer
            End Get
        End Property

        ''' <summary>
        ''' Gets/Sets buffer current size
        ''' </summary>
        Protected Overridable Property BufferSize() As Byte
            Get
                Return byBufferSize
            End Get
            Set(value As Byte)

                ' just to avoid unpleasant surprises ;)
                If value > BufferLimit Then
                    ' The clamp keeps the count at BufferLimit once it is reached, so the ">=
                    ' BufferLimit" tests stay true until a save clears the buffer.
                    value = BufferLimit
                End If

                ' Only zero discards the text; lowering the count to any other value keeps the
                ' buffered entries.
                If value = 0 AndAlso sbBuffer IsNot Nothing Then sbBuffer.Clear()
                byBufferSize = value

            End Set
        End Property

#Region "Saving Procedures"

        ''' <summary>
        ''' A specific proceduree to save content to a FILE
        ''' </summary>
        Protected Overridable Function proSaveToFile() As Boolean

            If String.IsNullOrEmpty(FileName) Then
                ' Comparing a Date with Nothing tests for its default value, so an unset
                ' SessionDate falls back to the application's session start.
                Dim dtTemp As Date = If(SessionDate = Nothing, BaseApp.Current.EventMan.StartSessionDate, SessionDate)
                ' The name is the default path, a backslash, the start time as yyyyMMdd-HHmmss and
                ' ".LOG". Storing it in FileName makes every later save of the session append to
                ' the same file.
                FileName = sDefaultPath & String.Format("\{0:yyyyMMdd-HHmmss}.LOG", dtTemp)
            End If


            ' AppendText creates the file when it does not exist; a missing folder or a locked
            ' file throws, which Save turns into False unless asked to rethrow.
            Using objStreamer As System.IO.StreamWriter = System.IO.File.AppendText(FileName)
                objStreamer.Write(Buffer.ToString())
            End Using

            Return True
        End Function

#End Region

#Region "Event triggering"


        ''' <summary>
        ''' Handles log events triggering
        ''' </summary>
        Protected Overridable Sub proOnLogEventTriggered(sender As Object, e As EventArgs(Of String))

            ' A call with no sender or no arguments is ignored entirely: nothing is buffered and
            ' the custom delegate is not called.
            If sender IsNot Nothing AndAlso e IsNot Nothing Then

                ' Entries are concatenated as given; no separator or line break is added between
                ' them.
                Buffer.Append(e.Value)
                BufferSize += 1

                ' check the saver mode and acts accordingly ...

                Select Case SaverMode
                    ' SaverMode must equal a case exactly, so each flag combination needs its own
                    ' branch. None, or any value not listed, only buffers and waits for an
                    ' explicit Save.
                    Case enGlobalLoggerSaverMode.OnNewEntries

                        Save()

                    Case enGlobalLoggerSaverMode.OnBufferFull

                        If BufferSize >= BufferLimit Then Save()

                    ' With Idle the write is deferred to the next idle moment. Removing before
                    ' adding keeps at most one subscription, since removing a handler that is not
                    ' attached does nothing.
                    Case enGlobalLoggerSaverMode.OnNewEntries Or enGlobalLoggerSaverMode.Idle

                        ' ensure it happens just once
                        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
                        AddHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle

                    Case enGlobalLoggerSaverMode.OnBufferFull Or enGlobalLoggerSaverMode.Idle

                        ' ensure it happens just once
                        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle

                        ' Below the limit no idle save stays armed. Because BufferSize is clamped
                        ' at BufferLimit, once the buffer is full every new entry re-arms the save
                        ' until a save empties the buffer.
                        If BufferSize >= BufferLimit Then AddHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle

                End Select

                ' also keep triggering the custom delegate if any ..
                If deleCustomLogEventTriggeredDelegate IsNot Nothing Then deleCustomLogEventTriggeredDelegate.Invoke(Me, e)

            End If
        End Sub

        ''' <summary>
        ''' Handles the application idle event
        ''' </summary>
        ''' <param name="sender">The event Initiator</param>
        ''' <param name="e">The event arguments</param>
        Protected Overridable Sub Application_Idle(sender As Object, e As EventArgs)
            ' avoid re-entrance
            RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
            ' The handler is detached first, so one armed idle period gives one save; a failed
            ' save is not retried until the next entry re-arms it.
            Save()
        End Sub

#End Region

#Region " Implements IGlobalLoggerSimplyListener "

        ''' <summary>
        '''  Gets the specific event triggered when the logger was cleared
        ''' </summary>
        Public ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerSimplyListener.LogClearedDelegate
            Get
                ' The saver supplies no handler for log clearing.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Gets the current minimal severity
        ''' </summary>
        Public Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerSimplyListener.MinimalSeverity
            Get
                Return byMinimalSeverity
            End Get
            Protected Set(ByVal value As enGlobalLoggerSeverity)
                byMinimalSeverity = value
            End Set
        End Property

        ''' <summary>
        ''' Sets a new minimal severity
        ''' </summary>
        Public WriteOnly Property SetMinimalSeverity() As enGlobalLoggerSeverity
            Set(value As enGlobalLoggerSeverity)
                ' Public write-only route to the protected setter of MinimalSeverity.
                Me.MinimalSeverity = value
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets the target area
        ''' </summary>
        Public Property TargetArea As String Implements IGlobalLoggerSimplyListener.TargetArea
            Get
                Return sTargetArea
            End Get
            Protected Set(ByVal value As String)
                sTargetArea = value
            End Set
        End Property

        ''' <summary>
        ''' Sets a new target area
        ''' </summary>
        Public WriteOnly Property SetTargetArea() As String
            Set(value As String)
                Me.TargetArea = value
            End Set
        End Property

        ''' <summary>
        '''Gets if the linked logger has formatting mask on log entries.
        ''' <remarks>If TRUE you should wait the Formatted text on the event arguments ('FormattedText' property), if FALSE you should process the 'Text' property instead.</remarks>
        ''' </summary>
        Public ReadOnly Property ApplyFormatMask As Boolean Implements IGlobalLoggerSimplyListener.ApplyFormatMask
            Get
                ' Always True, so the logger is told that this listener works with formatted entry
                ' text.
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Gets log event triggered delegate from the listener
        '''  </summary>
        ''' <remarks>Returns a pointer to the internal procedure</remarks>
        Public Property LogEventTriggeredDelegate As LogEventTriggeredEventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerSimplyListener.LogEventTriggeredDelegate
            Get
                ' Always returns the built-in handler, never the custom delegate. The setter
                ' stores the custom delegate, which the built-in handler calls after its own
                ' buffering and saving.
                Return AddressOf proOnLogEventTriggered
            End Get
            Protected Set(Value As LogEventTriggeredEventHandler(Of EventArgs(Of String)))
                Me.deleCustomLogEventTriggeredDelegate = Value
            End Set
        End Property

        ''' <summary>
        ''' Setst he Custom Log Event triggered delegate. The saver will automatically call the DELEGATE together with his default procedures.
        ''' </summary>
        Public WriteOnly Property SetCustomLogEventTriggeredDelegate As LogEventTriggeredEventHandler(Of EventArgs(Of String))
            Set(Value As LogEventTriggeredEventHandler(Of EventArgs(Of String)))
                Me.LogEventTriggeredDelegate = Value
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializer
        ''' </summary>
        ''' <param name="cLoggerNew">The logger we should connect to</param>
        Public Sub New(ByRef cLoggerNew As clGlobalLogger)
            ' The public constructor always subscribes; only a derived class can defer
            ' subscription, through the protected overload.
            Me.New(cLoggerNew, True)
        End Sub


        ''' <summary>
        ''' Initializer
        ''' </summary>
        ''' <param name="cLoggerNew">The logger we should connect to</param>
        ''' <param name="boAutoSubscribe">Whether the object should subscribe to the logger after its initialization or not.</param>
        Protected Sub New(ByRef cLoggerNew As clGlobalLogger, boAutoSubscribe As Boolean)

            Me.cLogger = cLoggerNew
            ' Left at the default Date, so the first file name uses the application's session
            ' start.
            Me.dtSessionDate = Nothing

            If Me.cLogger Is Nothing Then
                Me.SetDefaultValues()
            Else
                ' Settings are read before subscribing, so the first entry already sees the stored
                ' mode and limit. A False result is ignored, and the defaults or partially read
                ' values stay.
                Me.LoadSettingsFromLogger()
                If boAutoSubscribe Then Me.cLogger.Subscribe(Me)
            End If

        End Sub

#End Region


#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' Application.Idle is a static event; leaving the handler attached would keep
                    ' this instance alive and let it save after disposal.
                    RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
                    deleCustomLogEventTriggeredDelegate = Nothing
                    If Logger IsNot Nothing Then Logger.UnSubscribe(Me)

                    ' Buffered entries not yet saved are discarded; call Save before Dispose to
                    ' keep them.
                    sbBuffer = Nothing
                End If

            End If
            ' Set even when disposing is False, so any later call does nothing.
            Me.disposedValue = True
        End Sub


        ''' <summary>
        ''' Disposes of the resources (other than memory) used by the object.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ''' <summary>Handles application's log settings.</summary>
    ''' <remarks>Easy to initialize.</remarks>
    Public Class clGlobalLoggerSettings

        ''' <summary>
        ''' Doubled braces print literal braces, and "{2,11}" right-aligns its argument in 11
        ''' characters: arguments "A" and "Warn" render the middle part as "{A        Warn}".
        ''' SaveToJSON omits the mask while it equals this constant.
        ''' </summary>
        Private Const DEFAULT_MASK As String = "{0:yyyy-MM-dd HH:mm:ss:fff}) {{{1} {2,11}}} - [{3}] - {4}"

        Private cLogger As clGlobalLogger
        Private dicField As IDictionary(Of String, Object)


        ''' <summary>
        ''' Gets the Logger reference
        ''' </summary>
        Public ReadOnly Property Logger() As clGlobalLogger
            Get
                Return cLogger
            End Get
        End Property


        ''' <summary>
        ''' Gets/Sets a Settings Field.
        ''' </summary>
        ''' <param name="sKey">Entry Key</param>
        ''' <value>Entry Value</value>
        Public Default Property Field(sKey As String) As Object
            Get
                Dim oResult As Object = Nothing

                ' Keys are lower-cased on both get and set, so lookups ignore case and "SaverMode"
                ' and "savermode" are the same entry. A null key throws.
                sKey = sKey.ToLowerInvariant()

                ' These two keys are not stored here; they read and write the linked logger's
                ' properties directly.
                If sKey = "minimalseverity" Then
                    oResult = Me.Logger.MinimalSeverity

                ElseIf sKey = "formatmask" Then
                    oResult = Me.Logger.FormatMask

                Else

                    ' A missing key, an empty store or no store at all each return Nothing.
                    If dicField IsNot Nothing AndAlso dicField.Count > 0 AndAlso Not dicField.TryGetValue(sKey, oResult) Then
                        oResult = Nothing
                    End If

                End If

                Return oResult
            End Get
            Set(value As Object)

                sKey = sKey.ToLowerInvariant()

                If sKey = "minimalseverity" Then
                    Me.Logger.MinimalSeverity = CType(value, enGlobalLoggerSeverity)

                ElseIf sKey = "formatmask" Then
                    Me.Logger.FormatMask = CType(value, String)

                Else

                    ' Assigning Nothing removes the key, so the store never holds Nothing and a
                    ' Nothing read means the key is absent.
                    If value IsNot Nothing Then

                        If dicField Is Nothing Then
                            dicField = New System.Collections.Generic.Dictionary(Of String, Object)()
                            dicField.Add(sKey, value)

                        Else

                            If dicField.ContainsKey(sKey) Then
                                dicField(sKey) = value
                            Else
                                dicField.Add(sKey, value)
                            End If

                        End If

                    Else

                        If dicField IsNot Nothing AndAlso dicField.Count > 0 AndAlso dicField.ContainsKey(sKey) Then dicField.Remove(sKey)

                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Sets the settings to default values.
        ''' </summary>
        Public Sub SetDefaultValues()
            ' Only the logger-backed settings are reset; entries in the store are left untouched.
            Me.Logger.MinimalSeverity = enGlobalLoggerSeverity.None
            Me.Logger.FormatMask = DEFAULT_MASK
        End Sub

        ''' <summary>
        ''' Attempts to load settings from a JSON string.
        ''' </summary>
        ''' <param name="sSource">Valid JSON representation for a dictionary(of String,Object) (accepted format is key/value). </param>
        ''' <returns>TRUE if string was successfully parsed, FALSE otherwise</returns>
        Public Function LoadFromJSON(sSource As String) As Boolean
            Dim boResult As Boolean = False

            Try

                ' Cleared before parsing, so a load replaces the stored entries instead of
                ' merging. If parsing fails or yields no dictionary, the entries stay cleared and
                ' False is returned.
                If dicField IsNot Nothing Then dicField = Nothing
                Me.SetDefaultValues()

                Dim oValues As Object = Framework.Data.JSON.JSON.Instance.Parse(sSource)

                If oValues IsNot Nothing AndAlso TypeOf (oValues) Is Dictionary(Of String, Object) Then

                    Dim dic As Dictionary(Of String, Object) = CType(oValues, Dictionary(Of String, Object))

                    For Each KVP As KeyValuePair(Of String, Object) In dic
                        ' Going through Field lower-cases the keys, drops Nothing values and
                        ' routes severity and mask to the logger. Keys that differ only by case
                        ' collapse into one entry.
                        Me.Field(KVP.Key) = KVP.Value
                    Next

                    boResult = True

                End If

            Catch ex As Exception
                boResult = False
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Attempts to convert settings fields to a JSON string.
        ''' </summary>
        ''' <param name="sDestination">Output destination (string passed by reference)</param>
        ''' <returns>TRUE if string was successfully parsed, FALSE otherwise</returns>
        Public Function SaveToJSON(ByRef sDestination As String) As Boolean
            Dim boResult As Boolean = False

            Try


                If dicField IsNot Nothing AndAlso dicField.Count > 0 Then
                    ' Two extra slots leave room for the severity and mask added below.
                    Dim dic As Dictionary(Of String, Object) = New Dictionary(Of String, Object)(dicField.Count + 2)

                    For Each sKey As String In dicField.Keys
                        Dim oValue As Object = dicField(sKey)
                        If oValue IsNot Nothing Then dic.Add(sKey, oValue)

                        dic("minimalseverity") = CType(Me.Logger.MinimalSeverity, Byte)

                        ' The mask is saved only when it differs from the default; on load, a
                        ' missing mask keeps the default set by SetDefaultValues.
                        If Me.Logger.FormatMask <> DEFAULT_MASK Then
                            dic("formatmask") = Me.Logger.FormatMask
                        End If

                    Next

                    sDestination = Framework.Data.JSON.JSON.Instance.ToJSON(dic)

                Else
                    Dim oValues As New Dictionary(Of String, Object)(2)
                    ' Severity is written as a Byte number; loading converts it back through the
                    ' CType in the Field setter.
                    oValues("minimalseverity") = CType(Me.Logger.MinimalSeverity, Byte)

                    If Me.Logger.FormatMask <> DEFAULT_MASK Then
                        oValues("formatmask") = Me.Logger.FormatMask
                    End If

                    sDestination = Framework.Data.JSON.JSON.Instance.ToJSON(oValues)
                End If

                ' sDestination is assigned only on success; on False it keeps whatever the caller
                ' passed in.
                boResult = True

            Catch ex As Exception
                boResult = False
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Initializer
        ''' </summary>
        Public Sub New(ByRef cLoggerNew As clGlobalLogger)

            Me.cLogger = cLoggerNew
            ' Creating a settings object resets the linked logger's severity and format mask to
            ' their defaults.
            Me.SetDefaultValues()

        End Sub


    End Class


    ''' <summary>
    ''' Provides a custom event argument for logging output with an extended arguments set
    ''' </summary>
    Public Class ExtendedLogEventArgs
        Inherits EventArgs

        Private dtTimeStamp As Date
        Private sTargetArea As String
        Private bySeverity As enGlobalLoggerSeverity
        Private sText As String
        Private sFormattedText As String
        Private iIndexPosition As Integer


        ''' <summary>
        ''' Gets the log time stamp
        ''' </summary>
        Public ReadOnly Property TimeStamp() As Date
            Get
                Return dtTimeStamp
            End Get
        End Property

        ''' <summary>
        ''' Gets the log target area
        ''' </summary>
        Public ReadOnly Property TargetArea() As String
            Get
                Return sTargetArea
            End Get
        End Property

        ''' <summary>
        ''' Gets the log severity
        ''' </summary>
        Public ReadOnly Property Severity() As enGlobalLoggerSeverity
            Get
                Return bySeverity
            End Get
        End Property

        ''' <summary>
        ''' Gets the current log text. Log Text to not contain metadata (area, timestamp etcetera).
        ''' </summary>
        Public ReadOnly Property Text() As String
            Get
                Return sText
            End Get
        End Property

        ''' <summary>
        ''' Gets the current log text. Formatted Log Text contains metadata.
        ''' </summary>
        Public ReadOnly Property FormattedText() As String
            Get
                Return sFormattedText
            End Get
        End Property

        ''' <summary>
        ''' Gets the log index position
        ''' </summary>
        Public ReadOnly Property IndexPosition() As Integer
            Get
                Return iIndexPosition
            End Get
        End Property

        ''' <summary>
        ''' Initializes the class with default values
        ''' </summary>
        Public Sub New()
            ' The default text is a line break, and Integer.MinValue is the position every
            ' overload without an index passes.
            Me.New(Now, String.Empty, enGlobalLoggerSeverity.None, Environment.NewLine, Environment.NewLine, Integer.MinValue)
        End Sub

        ''' <summary>
        ''' Initializes the class with text
        ''' </summary>
        ''' <param name="sTextNew">The log text</param>
        Public Sub New(ByVal sTextNew As String)
            ' Overloads that take a single text use it for both Text and FormattedText; only the
            ' overloads with a separate sFormattedTextNew set them apart.
            Me.New(Now, String.Empty, enGlobalLoggerSeverity.None, sTextNew, sTextNew, Integer.MinValue)
        End Sub

        ''' <summary>
        ''' Initializes the class with specific argument
        ''' </summary>
        ''' <param name="sTextNew">The log text</param>
        ''' <param name="iIndexPositionNew">The internal position in the log buffer</param>
        Public Sub New(ByVal sTextNew As String, ByVal iIndexPositionNew As Integer)
            Me.New(Now, String.Empty, enGlobalLoggerSeverity.None, sTextNew, sTextNew, iIndexPositionNew)
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="sTargetAreaNew">The log target area</param>
        ''' <param name="sTextNew">The log text</param>
        Public Sub New(ByVal sTargetAreaNew As String, ByVal sTextNew As String)
            Me.New(Now, sTargetAreaNew, enGlobalLoggerSeverity.None, sTextNew, sTextNew, Integer.MinValue)
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="sTargetAreaNew">The log target area</param>
        ''' <param name="sTextNew">The log text</param>
        ''' <param name="iIndexPositionNew">The internal position in the log buffer</param>
        Public Sub New(ByVal sTargetAreaNew As String, ByVal sTextNew As String, ByVal iIndexPositionNew As Integer)
            Me.New(Now, sTargetAreaNew, enGlobalLoggerSeverity.None, sTextNew, sTextNew, iIndexPositionNew)
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="sTargetAreaNew">The log target area</param>
        ''' <param name="bySeverityNew">The log severity</param>
        ''' <param name="sTextNew">The log text</param>
        Public Sub New(ByVal sTargetAreaNew As String, ByVal bySeverityNew As enGlobalLoggerSeverity, ByVal sTextNew As String)
            Me.New(Now, sTargetAreaNew, bySeverityNew, sTextNew, sTextNew, Integer.MinValue)
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="sTargetAreaNew">The log target area</param>
        ''' <param name="bySeverityNew">The log severity</param>
        ''' <param name="sTextNew">The log text</param>
        ''' <param name="iIndexPositionNew">The internal position in the log buffer</param>
        Public Sub New(ByVal sTargetAreaNew As String, ByVal bySeverityNew As enGlobalLoggerSeverity, ByVal sTextNew As String, ByVal iIndexPositionNew As Integer)
            Me.New(Now, sTargetAreaNew, bySeverityNew, sTextNew, sTextNew, iIndexPositionNew)
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="dtTimeSTampNew">The log time stamp</param>
        ''' <param name="sTargetAreaNew">The log target area</param>
        ''' <param name="bySeverityNew">The log severity</param>
        ''' <param name="sTextNew">The log text</param>
        Public Sub New(ByVal dtTimeSTampNew As Date, ByVal sTargetAreaNew As String, ByVal bySeverityNew As enGlobalLoggerSeverity, ByVal sTextNew As String)
            Me.New(dtTimeSTampNew, sTargetAreaNew, bySeverityNew, sTextNew, sTextNew, Integer.MinValue)
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="dtTimeSTampNew">The log time stamp</param>
        ''' <param name="sTargetAreaNew">The log target area</param>
        ''' <param name="bySeverityNew">The log severity</param>
        ''' <param name="sTextNew">The log text</param>
        ''' <param name="iIndexPositionNew">The internal position in the log buffer</param>
        Public Sub New(ByVal dtTimeSTampNew As Date, ByVal sTargetAreaNew As String, ByVal bySeverityNew As enGlobalLoggerSeverity, ByVal sTextNew As String, ByVal iIndexPositionNew As Integer)
            Me.New(dtTimeSTampNew, sTargetAreaNew, bySeverityNew, sTextNew, sTextNew, iIndexPositionNew)
        End Sub

        Public Sub New(dtTimeSTampNew As Date, sTargetAreaNew As String, bySeverityNew As enGlobalLoggerSeverity, sTextNew As String, sFormattedTextNew As String)
            Me.New(dtTimeSTampNew, sTargetAreaNew, bySeverityNew, sTextNew, sFormattedTextNew, Integer.MinValue)
        End Sub

        ''' <summary>
        ''' All other constructors chain here; values are stored as passed, with no null checks.
        ''' </summary>
        Public Sub New(dtTimeSTampNew As Date, sTargetAreaNew As String, bySeverityNew As enGlobalLoggerSeverity, sTextNew As String, sFormattedTextNew As String, iIndexPositionNew As Integer)

            Me.dtTimeStamp = dtTimeSTampNew
            Me.sTargetArea = sTargetAreaNew
            Me.bySeverity = bySeverityNew
            Me.sText = sTextNew
            Me.sFormattedText = sFormattedTextNew
            Me.iIndexPosition = iIndexPositionNew

        End Sub

    End Class


    ''' <summary>
    ''' Provides a custom event argument for progress bar log update
    ''' </summary>
    Public Class ProgressBarLogEventArgs
        Inherits EventArgs

        Private gGUID As Guid
        Private sTargetArea As String

        Private sText As String
        Private iIncrementValue As Integer
        Private iMaxValue As Integer

        ''' <summary>
        ''' Gets the progress bar global unique identifier to connect with the actual control
        ''' </summary>
        Public Property GUID() As Guid
            Get
                Return gGUID
            End Get
            Protected Set(value As Guid)
                gGUID = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the log target area
        ''' </summary>
        Public Property TargetArea() As String
            Get
                Return sTargetArea
            End Get
            Protected Set(value As String)
                sTargetArea = value
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets the current text on the progress bar
        ''' </summary>
        Public Property Text() As String
            Get
                Return sText
            End Get
            Set(ByVal value As String)
                sText = value
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets the current increment value
        ''' </summary>
        Public Property IncrementValue() As Integer
            Get
                Return iIncrementValue
            End Get
            Set(ByVal value As Integer)
                If Not iIncrementValue = value Then
                    iIncrementValue = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets/Sets the current max value
        ''' </summary>
        Public Property MaxValue() As Integer
            Get
                Return iMaxValue
            End Get
            Set(ByVal value As Integer)
                If Not iMaxValue = value Then
                    iMaxValue = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Initializes the class with default values
        ''' </summary>
        Private Sub New()
            ' Private, so GUID and TargetArea start as Guid.Empty and String.Empty whenever a
            ' public constructor omits them.
            Me.GUID = Guid.Empty
            Me.TargetArea = String.Empty

            Me.Text = String.Empty
            Me.MaxValue = 0
            Me.IncrementValue = 0
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="gGUIDNew">The log global unique identifier</param>
        Public Sub New(ByVal gGUIDNew As Guid)
            Me.New()
            Me.GUID = gGUIDNew
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="sTargetAreaNew">The log target area</param>
        Public Sub New(ByVal sTargetAreaNew As String)
            Me.New()
            Me.TargetArea = sTargetAreaNew
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="gGUIDNew">The log global unique identifier</param>
        ''' <param name="sTargetAreaNew">The log target area</param>
        Public Sub New(ByVal gGUIDNew As Guid, ByVal sTargetAreaNew As String)
            Me.New()

            Me.GUID = gGUIDNew
            Me.TargetArea = sTargetAreaNew

        End Sub

    End Class


#Region "Exception Event Args"

    ''' <summary>
    ''' Provides a custom event argument for public EXCEPTION Details
    ''' </summary>
    Public Class ExceptionAppendDetailsEventArgs
        Inherits System.EventArgs

        Private exCurrentException As System.Exception
        Private sbDetails As System.Text.StringBuilder
        Private boVerbose As Boolean

        ''' <summary>
        ''' Gets the current exception
        ''' </summary>
        ''' <remarks>Read only</remarks>
        Public Overridable Property CurrentException() As System.Exception
            Get
                Return exCurrentException
            End Get
            Protected Set(value As System.Exception)
                exCurrentException = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the current details StringBuilder
        ''' </summary>
        ''' <remarks>Read only</remarks>
        Public Overridable Property Details() As System.Text.StringBuilder
            Get
                Return sbDetails
            End Get
            Protected Set(value As System.Text.StringBuilder)
                sbDetails = value
            End Set
        End Property

        ''' <summary>
        ''' Gets whether the current exception details should contain ONLY the currnt exception info (FALSE) or including all inner exceptions available (TRUE)
        ''' </summary>
        Public Overridable Property Verbose() As Boolean
            Get
                Return boVerbose
            End Get
            Set(ByVal value As Boolean)
                boVerbose = value
            End Set
        End Property

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="exCurrentExceptionNEW">The exception to be processed</param>
        Public Sub New(ByVal exCurrentExceptionNEW As System.Exception)
            Me.New(exCurrentExceptionNEW, New System.Text.StringBuilder())
            ' Set after the chained call, which writes False; setting it earlier would be
            ' overwritten. The one-argument form is therefore verbose and the two-argument form is
            ' not.
            Me.boVerbose = True
        End Sub

        ''' <summary>
        ''' Initializes the class with specific arguments
        ''' </summary>
        ''' <param name="exCurrentExceptionNEW">The exception to be processed</param>
        ''' <param name="sbDetailsNEW">The Details String builder</param>
        Public Sub New(ByVal exCurrentExceptionNEW As System.Exception, ByVal sbDetailsNEW As System.Text.StringBuilder)
            Me.exCurrentException = exCurrentExceptionNEW
            ' The builder is kept by reference, so details appended through this object are
            ' visible to the caller that passed it.
            Me.sbDetails = sbDetailsNEW
            Me.boVerbose = False
        End Sub

    End Class

#End Region

End Namespace
