Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports System.Text
Imports System.Timers
Imports System.Threading
Imports System.Windows.Forms
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time.Scheduler.Attributes
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Data.JSON
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI
Imports Timer = System.Timers.Timer

Namespace Jallavik.Framework.Core.Time.Scheduler

    ''' <summary>
    ''' This is a helper class that you can use to schedule tasks. Task target types are discovered in the
    ''' assemblies of the application directory; instances of targets can also be subscribed with
    ''' <see cref="Subscribe"></see>.
    ''' 
    ''' <para>
    ''' You also can use the <see cref="UseDatabase"></see> option to decide if you want to preserve tasks on
    ''' the database or not.
    ''' </para>
    ''' 
    ''' <code>
    ''' TaskSchedulerInstance.UseDatabase = <c>True or False</c>
    ''' </code>
    ''' 
    ''' <para>
    ''' This class can be used to preserve instantiated tasks between sessions and reload tasks into memory as
    ''' such:
    ''' </para>
    ''' 
    ''' <code>
    ''' TaskSchedulerInstance.Load()
    ''' </code>
    ''' 
    ''' <para>
    ''' ...or with a filter apply to the WHERE part of the SQL statement:
    ''' </para>
    ''' 
    ''' <code>
    ''' TaskSchedulerInstance.Load("Name = 'MyTaskTargetName'")
    ''' </code>
    ''' 
    ''' <para>
    ''' Use method <see cref="Save"></see> to save all instantiated tasks (including newly instantiated ones or
    ''' deleted ones) back to the database, if option <see cref="UseDatabase"></see> is set to True.
    ''' </para>
    ''' 
    ''' <code>
    ''' TaskSchedulerInstance.Save()
    ''' </code>
    ''' 
    ''' <para>
    ''' It is recommended to Save() after a call to <see cref="NewTask(String)"></see> or
    ''' <see cref="NewTask(DataRow)"></see>, or a call to <see cref="DeleteTask(clTaskWrapper)"></see>,
    ''' to persist changes when necessary.
    ''' </para>
    ''' 
    ''' <para>
    ''' Note that events are raised with the arguments being the row (DataRow) holding the data for the task
    ''' being executed: this means that changing values in such a data row would allow you to change values
    ''' on-the-fly, thus changing the way a task and its target(s) behave.
    ''' </para>
    ''' </summary>
    ''' 
    ''' <see cref="ApplicationLaunch"></see>
    ''' <see cref="BeforeExecuteTask"></see>
    ''' <see cref="AfterExecuteTask"></see>
    Public Class clTaskScheduler
        Implements IDisposable

        ''' <summary>
        ''' Contains the name of the table for sheduled tasks
        ''' </summary>
        Public Const TABLE_NAME As String = "fraTaskScheduler"

        ''' <summary>
        ''' Comma-separated column names, e.g. " GUID, Name, Scope, ...", built by the
        ''' InternalDataset getter from the task table's columns. Load uses it as the SELECT list
        ''' and the INSERT in Save uses it as the column list. It stays empty until the dataset is
        ''' built, so every caller reaches TableTask first.
        ''' </summary>
        Private sTableTaskColumnList As String = String.Empty
        Private sTableTaskParameterList As String = String.Empty

        ''' <summary>
        ''' Rows of WhenIdle tasks whose trigger is met. proExecuteTasks queues them while the main
        ''' form exists, and Application_Idle drains them. The list stays Nothing until the first
        ''' such row is queued.
        ''' </summary>
        Private lisIdleTaskRows As List(Of DataRow) = Nothing
        ''' <summary>
        ''' Guards reads and writes of lisIdleTaskRows, because timer threads add rows while
        ''' Application_Idle on the UI thread copies and removes them.
        ''' </summary>
        Private ReadOnly objIdleTaskRowsLock As New Object()

        ''' <summary>
        ''' Stores the delegates of the three custom events under the string keys BeforeExecuteTask,
        ''' AfterExecuteTask and ApplicationLaunch. An entry that is Nothing means the event has no
        ''' subscribers.
        ''' </summary>
        Protected ReadOnly Events As EventHandlerList = New EventHandlerList()

        ''' <summary>
        ''' Raised by proExecuteTask before any target runs, with the task's live DataRow as the
        ''' argument value. A handler that sets Cancel stops that execution, and a handler that
        ''' edits the row changes how the task runs.
        ''' </summary>
        Public Custom Event BeforeExecuteTask As RowTaskEventHandler(Of CancelEventArgs(Of DataRow))

            AddHandler(value As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))
                ' The first subscriber creates the entry through EventHandlerList.AddHandler.
                ' Later subscribers are merged with Delegate.Combine and stored back, so the entry
                ' holds a single multicast delegate that is invoked in subscription order.
                Dim delHandler As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)) = _
                    DirectCast(Events("BeforeExecuteTask"), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))

                If delHandler Is Nothing Then

                    Events.AddHandler("BeforeExecuteTask", value)
                Else

                    Events("BeforeExecuteTask") = DirectCast([Delegate].Combine(delHandler, value), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))
                End If
            End AddHandler

            RemoveHandler(value As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))
                ' Delegate.Remove returns Nothing once the last handler is gone, which leaves the
                ' entry Nothing so that OnBeforeExecuteTask sees there are no listeners.
                Dim delHandler As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)) = _
                    DirectCast(Events("BeforeExecuteTask"), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))

                If delHandler Is Nothing Then

                    Events.RemoveHandler("BeforeExecuteTask", value)
                Else

                    Events("BeforeExecuteTask") = DirectCast([Delegate].Remove(delHandler, value), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))
                End If
            End RemoveHandler

            RaiseEvent(sender As clTaskScheduler, e As CancelEventArgs(Of DataRow))
                Dim delHandler As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)) = _
                    DirectCast(Events("BeforeExecuteTask"), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))

                If delHandler IsNot Nothing Then

                    ' Invoking the stored multicast delegate calls every handler with the same
                    ' arguments object; an exception thrown by one handler stops the remaining
                    ' ones.
                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Returns True when no handler is attached, so execution proceeds by default. Otherwise
        ''' all handlers share one CancelEventArgs and the value of Cancel after the last handler
        ''' decides, so a later handler can clear a Cancel set by an earlier one.
        ''' </summary>
        Friend Function OnBeforeExecuteTask(rowTask As DataRow) As Boolean
            Dim objEventArgs As CancelEventArgs(Of DataRow)
            Dim boContinueExecu = True

            If Events("BeforeExecuteTask") IsNot Nothing Then

                objEventArgs = New CancelEventArgs(Of DataRow)(rowTask)
                RaiseEvent BeforeExecuteTask(Me, objEventArgs)
                boContinueExecu = Not objEventArgs.Cancel
            End If
            Return boContinueExecu
        End Function

        ''' <summary>
        ''' Raised after a task ran: by proExecuteTask for synchronous runs and from the worker
        ''' thread for background runs, so handlers cannot assume they are on the UI thread.
        ''' </summary>
        Public Custom Event AfterExecuteTask As RowTaskEventHandler(Of CancelEventArgs(Of DataRow))

            AddHandler(value As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))
                ' Same combine-and-store scheme as BeforeExecuteTask, under the key
                ' AfterExecuteTask.
                Dim delHandler As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)) = _
                    DirectCast(Events("AfterExecuteTask"), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))

                If delHandler Is Nothing Then

                    Events.AddHandler("AfterExecuteTask", value)
                Else

                    Events("AfterExecuteTask") = DirectCast([Delegate].Combine(delHandler, value), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))
                End If
            End AddHandler

            RemoveHandler(value As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))
                Dim delHandler As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)) = _
                    DirectCast(Events("AfterExecuteTask"), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))

                If delHandler Is Nothing Then

                    Events.RemoveHandler("AfterExecuteTask", value)
                Else

                    Events("AfterExecuteTask") = DirectCast([Delegate].Remove(delHandler, value), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))
                End If
            End RemoveHandler

            RaiseEvent(sender As clTaskScheduler, e As CancelEventArgs(Of DataRow))
                Dim delHandler As RowTaskEventHandler(Of CancelEventArgs(Of DataRow)) = _
                    DirectCast(Events("AfterExecuteTask"), RowTaskEventHandler(Of CancelEventArgs(Of DataRow)))

                If delHandler IsNot Nothing Then

                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Mirrors OnBeforeExecuteTask: returns True without subscribers, otherwise the negated
        ''' final Cancel of the shared arguments object.
        ''' </summary>
        Friend Function OnAfterExecuteTask(rowTask As DataRow) As Boolean
            Dim objEventArgs As CancelEventArgs(Of DataRow)
            Dim boContinueExecu = True

            If Events("AfterExecuteTask") IsNot Nothing Then

                objEventArgs = New CancelEventArgs(Of DataRow)(rowTask)
                RaiseEvent AfterExecuteTask(Me, objEventArgs)
                boContinueExecu = Not objEventArgs.Cancel
            End If
            Return boContinueExecu
        End Function

        ''' <summary>
        ''' Occurs when the application launch is signaled through <see cref="OnApplicationLaunch()"></see>.
        ''' </summary>
        Public Custom Event ApplicationLaunch As EventHandler(Of CancelEventArgs(Of Guid))

            AddHandler(value As EventHandler(Of CancelEventArgs(Of Guid)))
                ' Same scheme as the task events, under the key ApplicationLaunch;
                ' TaskScheduler_ApplicationLunch is added and removed through these accessors.
                Dim delHandler As EventHandler(Of CancelEventArgs(Of Guid)) = _
                    DirectCast(Events("ApplicationLaunch"), EventHandler(Of CancelEventArgs(Of Guid)))

                If delHandler Is Nothing Then

                    Events.AddHandler("ApplicationLaunch", value)
                Else

                    Events("ApplicationLaunch") = DirectCast([Delegate].Combine(delHandler, value), EventHandler(Of CancelEventArgs(Of Guid)))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of Guid)))
                Dim delHandler As EventHandler(Of CancelEventArgs(Of Guid)) = _
                    DirectCast(Events("ApplicationLaunch"), EventHandler(Of CancelEventArgs(Of Guid)))

                If delHandler Is Nothing Then

                    Events.RemoveHandler("ApplicationLaunch", value)
                Else

                    Events("ApplicationLaunch") = DirectCast([Delegate].Remove(delHandler, value), EventHandler(Of CancelEventArgs(Of Guid)))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As CancelEventArgs(Of Guid))
                Dim delHandler As EventHandler(Of CancelEventArgs(Of Guid)) = _
                    DirectCast(Events("ApplicationLaunch"), EventHandler(Of CancelEventArgs(Of Guid)))

                If delHandler IsNot Nothing Then

                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <returns>True if task targets are started, false if the action is aborted by a subscriber</returns>
        Public Overloads Function OnApplicationLaunch() As Boolean
            ' Guid.Empty tells TaskScheduler_ApplicationLunch to run every ApplicationLaunch task
            ' in scope rather than a single task.
            Return OnApplicationLaunch(Guid.Empty)
        End Function

        ''' <returns>True if task targets are started, false if the action is aborted by a subscriber</returns>
        Public Overloads Function OnApplicationLaunch(gTaskGUID As Guid) As Boolean

            ' The scheduler's own handler is attached only after Load or NewTask has wired a row
            ' with the ApplicationLaunch flag, so calling this earlier runs no launch tasks. That
            ' handler detaches itself on its first call, so later calls reach only outside
            ' subscribers unless a new launch row attaches it again.
            Dim objEventArgs As CancelEventArgs(Of Guid)
            Dim boContinueExecu = True

            If Events("ApplicationLaunch") IsNot Nothing Then

                objEventArgs = New CancelEventArgs(Of Guid)(gTaskGUID)
                RaiseEvent ApplicationLaunch(Me, objEventArgs)
                boContinueExecu = Not objEventArgs.Cancel
            End If
            Return boContinueExecu
        End Function

        ''' <summary>
        ''' Starts at None. Scope tests call byScope.HasFlag(CurrentScope) and also accept rows
        ''' carrying the Global flag.
        ''' </summary>
        Private bySchedulerCurrentScope As enTaskScope = enTaskScope.None

        ''' <summary>
        ''' Gets or sets the current scope for this scheduler instance. Only tasks whose scope matches the
        ''' current scope (or global tasks) get executed in this instance.
        ''' </summary>
        Public Property CurrentScope As enTaskScope
            Get
                Return bySchedulerCurrentScope
            End Get
            Set(value As enTaskScope)
                ' Changing the scope rewires nothing already set up. Timers and event handlers
                ' were chosen when each row was loaded or created; only the row queries inside the
                ' handlers read the new value.
                bySchedulerCurrentScope = value
            End Set
        End Property

        ''' <summary>
        ''' Built lazily by InternalDataset and kept for the life of the scheduler.
        ''' FilterTaskWrappers checks this field directly so that it returns Nothing before any
        ''' table exists.
        ''' </summary>
        Private dsInternalDataset As DataSet = Nothing

        ''' <summary>
        ''' Holds the internal dataset holding the data tables for tasks and task targets.
        ''' </summary>
        Public Overridable ReadOnly Property InternalDataset As DataSet

            Get
                ' Both tables and the two SQL column lists are created on the first read only.
                If dsInternalDataset Is Nothing Then

                    dsInternalDataset = New DataSet("Tasks")

                    Dim s_rowTable As DataTable = New DataTable(TABLE_NAME)
                    ' GUID must stay the first column. Load walks the columns in order and finds
                    ' or creates the row when it reaches GUID, so every later column needs a row
                    ' already in hand.
                    Dim s_rowColumn As DataColumn = s_rowTable.Columns.Add("GUID", GetType(Guid))
                    Dim s_sbParameters As StringBuilder = Nothing

                    s_rowColumn.AllowDBNull = False
                    s_rowColumn.Unique = True

                    s_rowTable.Columns.Add("Name", GetType(String)).AllowDBNull = False
                    ' Scope and FirstTrigger hold enTaskScope and enTaskFirstTrigger flag values
                    ' stored as Byte. The code tests them with HasFlag, so one task can carry
                    ' several scopes or triggers.
                    s_rowTable.Columns.Add("Scope", GetType(Byte)).AllowDBNull = False
                    s_rowTable.Columns.Add("GUIDP_User", GetType(Guid))
                    s_rowTable.Columns.Add("Computer", GetType(String))
                    s_rowTable.Columns.Add("FirstTrigger", GetType(Byte)).AllowDBNull = False
                    ' UnixTimeStamp is the base time of the task. A value of 0 means there is no
                    ' base time; NewTask writes 0 when it receives Date.MinValue.
                    s_rowTable.Columns.Add("UnixTimeStamp", GetType(Long)).AllowDBNull = False
                    s_rowTable.Columns.Add("NextTriggerUnixTimeStamp", GetType(Long)).AllowDBNull = False ' The next time the task will fire (useful for recurring tasks)
                    ' Interval is stored in TimeSpan ticks (10,000,000 per second), not in
                    ' seconds. The trigger code divides by TimeSpan.TicksPerSecond, and the timer
                    ' handler multiplies milliseconds by 10,000 to compare against it.
                    s_rowTable.Columns.Add("Interval", GetType(Long)).AllowDBNull = False
                    s_rowTable.Columns.Add("EventName", GetType(String))
                    s_rowTable.Columns.Add("Description", GetType(String))
                    ' ConstructorParameters, Configuration and LastTriggerException hold live
                    ' objects in memory. They are converted to and from JSON text only at the
                    ' database boundary, by proColumnValueSerializer and
                    ' proColumnValueDeSerializer.
                    s_rowTable.Columns.Add("ConstructorParameters", GetType(IList(Of Object)))
                    s_rowTable.Columns.Add("Configuration", GetType(IDictionary(Of String, String)))
                    s_rowTable.Columns.Add("InBackground", GetType(Boolean)).AllowDBNull = False
                    s_rowTable.Columns.Add("Verbosity", GetType(Byte)).AllowDBNull = False
                    s_rowTable.Columns.Add("LastTriggerUnixTimeStamp", GetType(Long))
                    s_rowTable.Columns.Add("LastTriggerException", GetType(Exception))
                    s_rowTable.Columns.Add("LastTriggerStatusMessage", GetType(String))
                    ' TotalCounter is set to 0 by NewTask and increased by one after each
                    ' successful run.
                    s_rowTable.Columns.Add("TotalCounter", GetType(Integer)).AllowDBNull = False

                    ' The primary key lets Rows.Find locate a task by its Guid, which Tasks,
                    ' DeleteTask and Load depend on.
                    s_rowTable.PrimaryKey = {s_rowColumn}

                    ' Builds the parameter list in the table's column order, e.g. " @GUID, @Name,
                    ' @Scope" for the first three columns, then strips every @ to get the column
                    ' list. Both lists therefore match in length and order.
                    For Each s_rowCol As DataColumn In s_rowTable.Columns

                        If s_sbParameters Is Nothing Then

                            s_sbParameters = New StringBuilder(" @")
                        Else

                            s_sbParameters.Append(", @")
                        End If
                        s_sbParameters.Append(s_rowCol.ColumnName)
                    Next
                    sTableTaskParameterList = s_sbParameters.ToString
                    sTableTaskColumnList = sTableTaskParameterList.Replace("@", String.Empty)

                    ' Second table: one row per task target name, holding the TaskTargetAttribute
                    ' that named it and every type registered under that name.
                    Dim s_rowTableTargetTypes As DataTable = New DataTable("TaskTargetsTypes")
                    Dim s_rowColumnTypes As DataColumn = s_rowTableTargetTypes.Columns.Add("Name", GetType(String))

                    s_rowColumnTypes.AllowDBNull = False
                    s_rowColumnTypes.Unique = True

                    s_rowTableTargetTypes.Columns.Add("Attribute", GetType(TaskTargetAttribute)).AllowDBNull = False
                    ' Types holds a List(Of Type) that proSubscribe and proUnSubscribe change in
                    ' place, so their changes reach the row without assigning the column again.
                    s_rowTableTargetTypes.Columns.Add("Types", GetType(List(Of Type))).AllowDBNull = False

                    s_rowTableTargetTypes.PrimaryKey = {s_rowColumnTypes}

                    dsInternalDataset.Tables.AddRange({s_rowTable, s_rowTableTargetTypes})

                End If

                Return dsInternalDataset
            End Get
        End Property

        ''' <summary>
        ''' Holds the internal data table for tasks
        ''' </summary>
        Public ReadOnly Property TableTask As DataTable

            Get
                Return Me.InternalDataset.Tables(TABLE_NAME)
            End Get
        End Property

        ''' <summary>
        ''' Holds the internal data table for task target types
        ''' </summary>
        Public ReadOnly Property TableTaskTargetsTypes As DataTable

            Get
                Return Me.InternalDataset.Tables("TaskTargetsTypes")
            End Get
        End Property

        ''' <summary>
        ''' Set by the constructor before target discovery runs. proAddTaskTargetTypes keeps only
        ''' the attributes whose Localisation equals this value, ignoring case.
        ''' </summary>
        Private sLocalisation As String

        ''' <summary>
        ''' Gets the 3 chars string containing the current Localisation used by this instance of the
        ''' Task Scheduler.
        ''' </summary>
        Public ReadOnly Property Localisation As String
            Get
                Return sLocalisation
            End Get
        End Property

        ''' <summary>
        ''' Given a task name, as specified when you registered your targets, it returns the 
        ''' <see cref="ITaskTarget"></see>
        ''' </summary>
        ''' <param name="sName">The task target name.</param>
        Default Public ReadOnly Property Subscribers(sName As String) As ITaskTarget

            Get
                ' Returns Nothing when nothing was subscribed or the name is unknown.
                ' proExecuteTaskInCurrentThread checks this first, so a subscribed instance takes
                ' precedence over creating instances of the registered types.
                Dim cTaskTarget As ITaskTarget = Nothing

                If dicTaskTargetInstances IsNot Nothing AndAlso _
                    Not (dicTaskTargetInstances.TryGetValue(sName, cTaskTarget)) Then

                    cTaskTarget = Nothing
                End If
                Return cTaskTarget
            End Get
        End Property

        ''' <summary>
        ''' Holds the instances for task targets:
        ''' Key = Task target name,
        ''' Value = <see cref="ITaskTarget"></see>
        ''' </summary>
        Private dicTaskTargetInstances As Dictionary(Of String, ITaskTarget)

        ''' <summary>
        ''' Cache of wrappers keyed by task Guid. Tasks, FilterTaskWrappers, NewTask and
        ''' proExecuteTask fill it lazily, so the same row keeps returning the same clTaskWrapper
        ''' instance; DeleteTask drops entries.
        ''' </summary>
        Private dicTasks As Dictionary(Of Guid, clTaskWrapper)

        ''' <summary>
        ''' Gets the task that matches the primary key for the row.
        ''' </summary>
        ''' <param name="gGUID">The primary key of the task.</param>
        Public Property Tasks(gGUID As Guid) As clTaskWrapper
            Get
                ' The row must exist in TableTask: a wrapper cached for a Guid that has no row is
                ' not returned. When the row exists but no wrapper is cached, one is built around
                ' that row and stored, so later calls return the same instance.
                Dim cTask As clTaskWrapper = Nothing
                Dim rowTask As DataRow = Me.TableTask.Rows.Find(gGUID)

                If rowTask IsNot Nothing Then

                    If dicTasks IsNot Nothing AndAlso dicTasks.Count > 0 AndAlso _
                        Not dicTasks.TryGetValue(gGUID, cTask) Then

                        cTask = Nothing
                    End If
                    If cTask Is Nothing Then

                        cTask = New clTaskWrapper(rowTask, Me)

                        If dicTasks Is Nothing Then

                            dicTasks = New Dictionary(Of Guid, clTaskWrapper) From {
                                {gGUID, cTask}}
                        Else

                            dicTasks.Add(gGUID, cTask)
                        End If
                    End If
                End If
                Return cTask
            End Get

            Protected Set(value As clTaskWrapper)

                ' Assigning Nothing removes the cache entry, and assigning a wrapper replaces
                ' whatever was cached for that Guid. Only the cache changes, never the table row.
                If dicTasks Is Nothing Then

                    If value IsNot Nothing Then

                        dicTasks = New Dictionary(Of Guid, clTaskWrapper) From {
                            {gGUID, value}}
                    End If
                Else

                    If dicTasks.ContainsKey(gGUID) Then

                        dicTasks(gGUID) = Nothing
                        dicTasks.Remove(gGUID)
                    End If
                    If value IsNot Nothing Then

                        dicTasks.Add(gGUID, value)
                    End If
                End If
            End Set
        End Property


        ''' <summary>
        ''' Defaults to True. When it is False, Save logs a warning but still reports success and
        ''' accepts the row changes in memory.
        ''' </summary>
        Private boUseDatabase As Boolean = True

        Public Property UseDatabase As Boolean
            Get
                Return boUseDatabase
            End Get
            Set(value As Boolean)
                boUseDatabase = value
            End Set
        End Property

        ''' <summary>
        ''' Returns Nothing when no target type is registered under sName, because Rows.Find gives
        ''' Nothing and the DataRow overload rejects it.
        ''' </summary>
        Public Function NewTask(sName As String) As clTaskWrapper
            Return NewTask(Me.TableTaskTargetsTypes.Rows.Find(sName), False)
        End Function

        Public Function NewTask(sName As String, boExecuteImmediately As Boolean) As clTaskWrapper
            Return NewTask(Me.TableTaskTargetsTypes.Rows.Find(sName), boExecuteImmediately)
        End Function

        Public Function NewTask(rowType As DataRow) As clTaskWrapper
            Return NewTask(rowType, False)
        End Function

        ''' <summary>
        ''' Builds a task from a registered target type. The TaskTargetAttribute supplies the
        ''' description, and its ConfigurationDefaultValues supply the scope, trigger, interval,
        ''' parameters, configuration, background flag and verbosity. A row from any other table,
        ''' including another scheduler's types table, is refused and Nothing is returned.
        ''' </summary>
        Public Function NewTask(rowType As DataRow, boExecuteImmediately As Boolean) As clTaskWrapper
            Dim cResult As clTaskWrapper = Nothing

            If rowType IsNot Nothing AndAlso rowType.Table Is Me.TableTaskTargetsTypes Then

                Dim sName As String = rowType("Name").ToString
                Dim cAtt As TaskTargetAttribute = DirectCast(rowType("Attribute"), TaskTargetAttribute)

                Dim cConfigurationDefaultValues As TaskTargetConfigurationDefaultValuesAttribute = _
                    cAtt.ConfigurationDefaultValues

                ' A type registered without a defaults attribute gets one built from its name
                ' alone, so every value passed below exists.
                If cConfigurationDefaultValues Is Nothing Then

                    cConfigurationDefaultValues = New TaskTargetConfigurationDefaultValuesAttribute(sName)
                End If

                ' Tasks fired at a specified time interval start counting from now
                Dim dtTimeStamp As Date = _
                        If((cConfigurationDefaultValues.FirstTrigger.HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval)), _
                            Now, _
                            Date.MinValue)

                ' Example: an interval task created now gets a base time of now, while a
                ' launch-only task gets Date.MinValue, which the next overload turns into a
                ' timestamp of 0.
                cResult = NewTask(sName, _
                                cConfigurationDefaultValues.Scope, _
                                cConfigurationDefaultValues.FirstTrigger, _
                                dtTimeStamp, _
                                cConfigurationDefaultValues.Interval, _
                                cAtt.Description, _
                                cConfigurationDefaultValues.ConstructorParameters, _
                                cConfigurationDefaultValues.Configuration, _
                                cConfigurationDefaultValues.InBackground, _
                                cConfigurationDefaultValues.Verbosity, _
                                boExecuteImmediately)
            End If
            Return cResult
        End Function

        Public Function NewTask(sName As String, _
                                byScope As enTaskScope, _
                                iFirstTrigger As enTaskFirstTrigger, _
                                dtTimeStamp As Date, _
                                tsInterval As TimeSpan, _
                                sDescription As String, _
                                lisConstructorParameters As IList(Of Object), _
                                dicConfiguration As IDictionary(Of String, String), _
                                boInBackground As Boolean, _
                                byVerbosity As enTaskVerbosity) As clTaskWrapper

            ' Same as the full overload, but without immediate execution.
            Return NewTask(sName, _
                            byScope, _
                            iFirstTrigger, _
                            dtTimeStamp, _
                            tsInterval, _
                            sDescription, _
                            lisConstructorParameters, _
                            dicConfiguration, _
                            boInBackground, _
                            byVerbosity, _
                            False)
        End Function

        ''' <summary>
        ''' Creates the row with a fresh Guid, fills it, wires timers and event handlers for it,
        ''' adds it to TableTask and returns its cached wrapper. Any exception is logged and Nothing
        ''' is returned. The row stays in the Added state, so it reaches the database only when Save
        ''' runs.
        ''' </summary>
        Public Function NewTask(sName As String, _
                                byScope As enTaskScope, _
                                iFirstTrigger As enTaskFirstTrigger, _
                                dtTimeStamp As Date, _
                                tsInterval As TimeSpan, _
                                sDescription As String, _
                                lisConstructorParameters As IList(Of Object), _
                                dicConfiguration As IDictionary(Of String, String), _
                                boInBackground As Boolean, _
                                byVerbosity As enTaskVerbosity, _
                                boExecuteImmediately As Boolean) As clTaskWrapper

            Dim cTask As clTaskWrapper = Nothing

            Try

                Dim gGUID As Guid = Guid.NewGuid
                Dim rowTask = TableTask.NewRow
                ' Date.MinValue maps to 0, which means no base time; any other date goes through
                ' TimeUtils.FromDateTimeToUTCUnixTimeStamp.
                Dim lngUnixTimeStamp As Long = CLng(If(dtTimeStamp = Date.MinValue, _
                                                        0, _
                                                        TimeUtils.FromDateTimeToUTCUnixTimeStamp(dtTimeStamp)))
                ' Only interval tasks keep an interval, and it is raised to at least one second of
                ' ticks. Example: TimeSpan.FromMilliseconds(500) has 5,000,000 ticks, which is
                ' below TicksPerSecond, so 10,000,000 is stored; a 90-second span stores
                ' 900,000,000. Every other trigger stores 0.
                Dim lngInterval As Long = CLng(If(iFirstTrigger.HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval), _
                                                If(tsInterval.Ticks < TimeSpan.TicksPerSecond, _
                                                    TimeSpan.TicksPerSecond, _
                                                    tsInterval.Ticks), _
                                                0))
                ' The first due time of an interval task is one interval after the base: a base of
                ' 1,000 with 900,000,000 ticks gives 1,000 + 90 = 1,090. Every other trigger is
                ' due at the base time itself.
                Dim lngNextTriggerUnixTimeStamp As Long = If(iFirstTrigger.HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval), _
                                                            lngUnixTimeStamp + (lngInterval \ TimeSpan.TicksPerSecond), _
                                                            lngUnixTimeStamp)
                '
                ' Starting to set values of the current row
                '
                rowTask.Item("GUID") = gGUID
                rowTask.Item("Name") = sName
                ' With the Computer flag the task is also pinned to this machine's name; with the
                ' User flag, when framework users are enabled, it is pinned to the current user's
                ' Guid.
                rowTask.Item("Scope") = byScope

                If byScope.HasFlag(enTaskScope.Computer) Then

                    rowTask.Item("Computer") = My.Computer.Name
                End If
                If byScope.HasFlag(enTaskScope.User) AndAlso App.BaseApp.Current.EventMan.UseFrameworkUsers Then

                    rowTask.Item("GUIDP_User") = Users.clUtente.CurrentUser.UserGUID
                End If
                rowTask.Item("FirstTrigger") = iFirstTrigger
                rowTask.Item("UnixTimeStamp") = lngUnixTimeStamp
                rowTask.Item("NextTriggerUnixTimeStamp") = lngNextTriggerUnixTimeStamp
                rowTask.Item("Interval") = lngInterval

                ' An empty description, an empty parameter list and an empty configuration leave
                ' their columns as DBNull instead of storing empty values.
                If Not String.IsNullOrEmpty(sDescription) Then

                    rowTask.Item("Description") = sDescription
                End If
                If lisConstructorParameters IsNot Nothing AndAlso lisConstructorParameters.Count > 0 Then

                    rowTask.Item("ConstructorParameters") = lisConstructorParameters
                End If
                If dicConfiguration IsNot Nothing AndAlso dicConfiguration.Count > 0 Then

                    rowTask.Item("Configuration") = dicConfiguration
                End If
                rowTask.Item("InBackground") = boInBackground
                rowTask.Item("Verbosity") = byVerbosity
                '
                ' Setting default values of the current row
                '
                rowTask.Item("TotalCounter") = 0
                '
                ' Wiring up the handlers and timers for the row
                '
                proManageHandlesAndTimersForRow(rowTask)
                '
                ' Adding the task row to the table
                '
                TableTask.Rows.Add(rowTask)
                '
                ' Returning the related instanciated task wrapper
                '
                cTask = New clTaskWrapper(rowTask, Me)
                ' Adding the task wrapper to wrappers collection
                Tasks(gGUID) = cTask

            Catch objException As Exception

                ' Failures from row constraints, missing attribute values or the user lookup end
                ' up here: they are logged under the table name and the method returns Nothing.
                App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
                cTask = Nothing
            Finally

                ' Runs in Finally, and only when a wrapper was created. It passes the current
                ' timestamp, so due-time checks pass and LastTriggerUnixTimeStamp records that
                ' moment. The task still goes through BeforeExecuteTask and the None checks in
                ' proExecuteTask.
                If boExecuteImmediately AndAlso cTask IsNot Nothing Then
                    Dim lngUnixTimeStamp As Long = TimeUtils.FromDateTimeToUTCUnixTimeStamp(Now)

                    proExecuteTask(cTask.InternalRow, lngUnixTimeStamp)
                End If
            End Try

            Return cTask
        End Function

        ''' <summary>
        ''' Returns wrappers for the rows matching a DataTable.Select expression, not SQL, with the
        ''' oldest UnixTimeStamp first. Select's default row state leaves out deleted rows, and an
        ''' empty filter selects all rows. Returns Nothing, not an empty list, when the dataset was
        ''' never built or nothing matches.
        ''' </summary>
        Public Overloads Function FilterTaskWrappers(sFilter As String) As IList(Of clTaskWrapper)

            Dim objResult As IList(Of clTaskWrapper) = Nothing

            If dsInternalDataset IsNot Nothing Then

                Dim aryRowsTasks As DataRow() = TableTask.Select(sFilter, " UnixTimeStamp ASC ")

                If aryRowsTasks IsNot Nothing AndAlso aryRowsTasks.Length > 0 Then

                    Dim cTaskWrapper As clTaskWrapper
                    Dim u_gGuid As Guid

                    objResult = New List(Of clTaskWrapper)(aryRowsTasks.Length)

                    For Each rowTask As DataRow In aryRowsTasks

                        cTaskWrapper = Nothing
                        u_gGuid = DirectCast(rowTask.Item("GUID"), Guid)

                        ' Reuses the cached wrapper when there is one, so callers share instances
                        ' with Tasks; otherwise a new wrapper is created and cached.
                        If dicTasks IsNot Nothing AndAlso dicTasks.Count > 0 AndAlso _
                            Not dicTasks.TryGetValue(u_gGuid, cTaskWrapper) Then

                            cTaskWrapper = Nothing
                        End If
                        If cTaskWrapper Is Nothing Then

                            cTaskWrapper = New clTaskWrapper(rowTask, Me)
                            Me.Tasks(u_gGuid) = cTaskWrapper
                        End If
                        objResult.Add(cTaskWrapper)
                    Next
                End If
            End If
            Return objResult
        End Function

        ''' <summary>
        ''' cTask must not be Nothing, because its TaskGUID is read without a check.
        ''' </summary>
        Public Overloads Function DeleteTask(cTask As clTaskWrapper) As Boolean
            Return DeleteTask(cTask.TaskGUID)
        End Function

        ''' <summary>
        ''' Marks the row deleted and drops its cached wrapper; returns False for an unknown Guid or
        ''' a row already deleted. DataRow.Delete removes a row still in the Added state outright,
        ''' so a task created and deleted before Save never reaches the database. Any other row
        ''' stays in the Deleted state until Save issues the DELETE.
        ''' </summary>
        Public Overloads Function DeleteTask(gGUID As Guid) As Boolean

            Dim boDeleted As Boolean = False
            Dim rowTask As DataRow = Me.TableTask.Rows.Find(gGUID)

            If rowTask IsNot Nothing AndAlso rowTask.RowState <> DataRowState.Deleted Then

                If dicTasks IsNot Nothing AndAlso dicTasks.Count > 0 Then

                    Dim cTask As clTaskWrapper = Nothing

                    If dicTasks.TryGetValue(gGUID, cTask) Then

                        dicTasks.Remove(gGUID)
                        cTask = Nothing
                    End If
                End If
                ' Deleting the current task row
                rowTask.Delete()
                boDeleted = True
            End If
            Return boDeleted
        End Function

        ''' <summary>
        ''' Registers a live target instance under the attribute's name and records its type through
        ''' proSubscribe. The instance is stored only when the name is free; otherwise the result is
        ''' False, yet the type is still added to that name's type list. If either argument is
        ''' Nothing, the method returns False and does nothing.
        ''' </summary>
        Public Function Subscribe(cAttr As TaskTargetAttribute, ByRef cTarget As ITaskTarget) As Boolean

            Dim boSubscribed As Boolean = False

            If cAttr IsNot Nothing AndAlso cTarget IsNot Nothing Then

                If dicTaskTargetInstances Is Nothing Then

                    dicTaskTargetInstances = New Dictionary(Of String, ITaskTarget) From {
                        {cAttr.Name, cTarget}}
                    boSubscribed = True
                ElseIf Not (dicTaskTargetInstances.ContainsKey(cAttr.Name)) Then

                    dicTaskTargetInstances.Add(cAttr.Name, cTarget)
                    boSubscribed = True
                End If
                proSubscribe(cAttr, cTarget.GetType)
            End If
            Return boSubscribed
        End Function

        ''' <summary>
        ''' Removes every name bound to this exact instance, compared by reference, then removes the
        ''' instance's type from all type rows through proUnSubscribe. Keys are gathered first
        ''' because removing from a Dictionary inside its For Each would throw. Returns True only if
        ''' at least one name was removed.
        ''' </summary>
        Public Function UnSubscribe(ByRef cTarget As ITaskTarget) As Boolean

            Dim boUnsubscribed As Boolean = False

            If cTarget IsNot Nothing AndAlso _
                dicTaskTargetInstances IsNot Nothing AndAlso dicTaskTargetInstances.Count > 0 Then

                Dim cTaskTarget As ITaskTarget
                Dim lisAsCanBeRemoved As New List(Of String)(5)

                For Each cKeyValue As KeyValuePair(Of String, ITaskTarget) In dicTaskTargetInstances

                    cTaskTarget = cKeyValue.Value

                    If cTaskTarget IsNot Nothing AndAlso cTaskTarget Is cTarget Then

                        lisAsCanBeRemoved.Add(cKeyValue.Key)
                    End If
                Next

                If lisAsCanBeRemoved.Count > 0 Then

                    For Each sTargetName As String In lisAsCanBeRemoved

                        dicTaskTargetInstances.Remove(sTargetName)
                    Next
                    boUnsubscribed = True
                End If
                proUnSubscribe(cTarget.GetType)
            End If
            Return boUnsubscribed
        End Function

        ''' <summary>
        ''' Loads every stored task, with no WHERE clause.
        ''' </summary>
        Public Overridable Overloads Function Load() As Integer
            Return Load(String.Empty)
        End Function

        ''' <summary>
        ''' Reads stored tasks into TableTask, merging by Guid: an existing row is overwritten in
        ''' place and a new one is added. sFilter is appended as SQL text after WHERE, e.g.
        ''' Load("Name = 'X'") gives " SELECT  GUID, Name, ... FROM fraTaskScheduler WHERE Name =
        ''' 'X'". Returns 0 on success and -1 when the connection or query fails; a row that fails
        ''' to convert is logged and skipped without changing the result.
        ''' </summary>
        Public Overridable Overloads Function Load(sFilter As String) As Integer

            Dim intResult As Integer = 0

            Try
                ' Reading TableTask first builds the dataset, and with it sTableTaskColumnList,
                ' which the SELECT below needs.
                Dim u_rowtblTasks As DataTable = Me.TableTask
                ' The connection manager comes from the application's current connection key. The
                ' named connection clTaskScheduler.SELECT supplies the connection string, and
                ' DataToolsFactory creates the connection and command objects for the manager's
                ' database type.
                Dim u_appDataConnectionManager As clConnectionManager = App.BaseApp.Current(App.BaseApp.Current.ConnectionKey)
                Dim u_sConnectionString As String = u_appDataConnectionManager.MyConnection("clTaskScheduler.SELECT").ConnectionString
                Dim u_dataTools As Data.DataToolsFactory = Data.DataToolsFactory.Current(u_appDataConnectionManager.DatabaseType)
                Dim u_sbStatement As New StringBuilder(" SELECT ")
                u_sbStatement.Append(Me.sTableTaskColumnList)
                u_sbStatement.Append(" FROM ")
                u_sbStatement.Append(TABLE_NAME)
                If Not String.IsNullOrEmpty(sFilter) Then

                    u_sbStatement.Append(" WHERE ")
                    u_sbStatement.Append(sFilter)
                End If

                Using objConnection As Common.DbConnection = u_dataTools.Activate(Of Common.DbConnection)(u_sConnectionString)

                    objConnection.Open()

                    Using objCommand As Common.DbCommand = u_dataTools.Activate(Of Common.DbCommand)(u_sbStatement.ToString, objConnection)

                        Using objDataReader As Common.DbDataReader = objCommand.ExecuteReader()

                            While objDataReader.Read

                                Try
                                    ' intColIndex follows the table's column order, which is also
                                    ' the SELECT list order, so the same index addresses the
                                    ' reader column for the IsDBNull test.
                                    Dim intColIndex As Integer = 0
                                    Dim rowTask As DataRow = Nothing

                                    For Each u_colDataTable As DataColumn In u_rowtblTasks.Columns

                                        Dim sColumnName As String = u_colDataTable.ColumnName

                                        If sColumnName = "GUID" Then

                                            ' GUID comes first, so the row to fill is found or
                                            ' created before any other column is assigned. An
                                            ' existing row is overwritten with the stored values
                                            ' even if it had unsaved edits.
                                            rowTask = u_rowtblTasks.Rows.Find(objDataReader("GUID"))

                                            If rowTask Is Nothing Then

                                                rowTask = u_rowtblTasks.NewRow
                                            End If
                                        End If
                                        If Not (objDataReader.IsDBNull(intColIndex)) Then

                                            ' The three object columns arrive as JSON text and are
                                            ' rebuilt into objects; all other columns are stored
                                            ' as read.
                                            rowTask(sColumnName) = proColumnValueDeSerializer(sColumnName, _
                                                                                                objDataReader(sColumnName))
                                        Else

                                            rowTask(sColumnName) = DBNull.Value
                                        End If
                                        intColIndex += 1
                                    Next
                                    ' Each loaded row gets its timers and event handlers wired,
                                    ' exactly as a new task does, before it joins the table.
                                    proManageHandlesAndTimersForRow(rowTask)
                                    ' Only freshly created rows are Detached and need adding; rows
                                    ' found by Find are already in the table.
                                    If rowTask.RowState = DataRowState.Detached Then

                                        u_rowtblTasks.Rows.Add(rowTask)
                                    End If

                                Catch objException As Exception

                                    App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
                                End Try
                            End While

                            objDataReader.Close()

                        End Using
                    End Using
                    objConnection.Close()

                End Using

                ' Accepting all changes marks the loaded rows Unchanged, so Save will not insert
                ' them again. It also accepts any pending in-memory changes of other rows, which
                ' then no longer reach the database, and it drops rows marked deleted.
                u_rowtblTasks.AcceptChanges()

            Catch objException As Exception

                intResult = -1
                App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
            End Try

            Return intResult
        End Function

        ''' <summary>
        ''' Writes every pending change: each row that is Added, Deleted or Modified is passed to
        ''' Save(DataRow). Returns the number of rows that succeeded, or -1 if an exception escaped,
        ''' in which case rows already saved stay accepted.
        ''' </summary>
        Public Overridable Function Save() As Integer

            Dim intResult As Integer = 0

            Try
                ' The row state filter is needed because Select's default of CurrentRows would
                ' skip deleted rows. The result is an array, so Save(DataRow) can accept and
                ' remove rows while the loop runs.
                Dim rowsTasks As DataRow() = Me.TableTask.Select(String.Empty, _
                                                                    String.Empty, _
                                                                    DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent)

                For Each row As DataRow In rowsTasks
                    If Save(row) Then

                        intResult += 1
                    End If
                Next

            Catch objException As Exception

                intResult = -1
                App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
            End Try

            Return intResult
        End Function

        ''' <summary>
        ''' Saves a TaskWrapper to the database.
        ''' </summary>
        ''' <param name="cTask">The task to save.</param>
        Public Overridable Function Save(cTask As clTaskWrapper) As Boolean
            ' cTask must not be Nothing.
            Return Save(cTask.InternalRow)
        End Function


        ''' <summary>
        ''' Saves a row instance of a task.
        ''' </summary>
        ''' <param name="rowTask">The row of the task to save.</param>
        Friend Overridable Function Save(rowTask As DataRow) As Boolean

            ' Issues one SQL statement chosen by the row state and accepts the row's changes only
            ' when that statement affected a row. Unchanged or Detached rows match no Case, return
            ' False and are left untouched.
            Dim boResult As Boolean = False

            If UseDatabase Then

                ' Each branch takes its own named connection (clTaskScheduler.INSERT, UPDATE or
                ' DELETE) from this manager.
                Dim m_appDataConnectionManager As clConnectionManager = App.BaseApp.Current(App.BaseApp.Current.ConnectionKey)

                ' Save task to storage
                Select Case rowTask.RowState

                    Case DataRowState.Added
                        '--------------------------------------------------------------------------------
                        ' Adds a new task to database
                        '--------------------------------------------------------------------------------
                        Dim m_sConnectionString As String = m_appDataConnectionManager.MyConnection("clTaskScheduler.INSERT").ConnectionString
                        Dim u_dataTools As Data.DataToolsFactory = Data.DataToolsFactory.Current(m_appDataConnectionManager.DatabaseType)
                        ' The INSERT binds one parameter per column in table order, matching
                        ' sTableTaskParameterList, e.g. " INSERT INTO fraTaskScheduler ( GUID,
                        ' Name, ... ) VALUES ( @GUID, @Name, ... ) ". DBNull columns become DBNull
                        ' parameters, and the three object columns are sent as JSON text.
                        Dim m_sbStatement As New StringBuilder(" INSERT INTO ")
                        Dim m_lisDbParamaters As New List(Of Common.DbParameter)

                        m_sbStatement.Append(TABLE_NAME)
                        m_sbStatement.AppendFormat(" ( {0} ) VALUES ( {1} ) ", Me.sTableTaskColumnList, Me.sTableTaskParameterList)

                        For Each u_dataColumn As DataColumn In rowTask.Table.Columns

                            Dim sParameterName As String = String.Format("@{0}", u_dataColumn.ColumnName)
                            Dim objValue As Object = If(rowTask.IsNull(u_dataColumn), _
                                                        Nothing, _
                                                        rowTask(u_dataColumn))
                            Dim objSerializedValue As Object = If(objValue Is Nothing, _
                                                                    Nothing, _
                                                                    proColumnValueSerializer(u_dataColumn.ColumnName, objValue))
                            Dim objDBParameters As Common.DbParameter = u_dataTools.Activate(Of Common.DbParameter)(sParameterName, If(objSerializedValue Is Nothing, DBNull.Value, objSerializedValue))

                            m_lisDbParamaters.Add(objDBParameters)
                        Next

                        Using objConnection As Common.DbConnection = _
                            u_dataTools.Activate(Of Common.DbConnection)(m_sConnectionString)

                            objConnection.Open()

                            Using objCommand As Common.DbCommand = _
                            u_dataTools.Activate(Of Common.DbCommand)(m_sbStatement.ToString, objConnection)

                                objCommand.Parameters.AddRange(m_lisDbParamaters.ToArray)
                                ' Success means the database reported at least one affected row;
                                ' only then is the row accepted at the end of the method.
                                boResult = (objCommand.ExecuteNonQuery > 0)

                            End Using

                            objConnection.Close()

                        End Using


                    Case DataRowState.Modified
                        '--------------------------------------------------------------------------------
                        ' Compiles a dynamic update statement: fields are checked one by one, compared 
                        ' to their original value. If field is different, it is queued for update.
                        '--------------------------------------------------------------------------------
                        Dim m_sConnectionString As String = m_appDataConnectionManager.MyConnection("clTaskScheduler.UPDATE").ConnectionString
                        Dim u_dataTools As Data.DataToolsFactory = Data.DataToolsFactory.Current(m_appDataConnectionManager.DatabaseType)
                        ' Only columns whose current value differs from the original are set.
                        ' Example: if only TotalCounter changed, the text is " UPDATE
                        ' fraTaskScheduler SET  TotalCounter=@TotalCounter  WHERE GUID = @GUID ",
                        ' with the two matching parameters.
                        Dim m_sbStatement As New StringBuilder(" UPDATE ")
                        Dim m_lisDbParamaters As New List(Of Common.DbParameter)
                        Dim intColumnCounter As Integer = 0

                        m_sbStatement.Append(TABLE_NAME)
                        m_sbStatement.Append(" SET ")

                        For Each u_dataColumn As DataColumn In rowTask.Table.Columns

                            Dim objValue As Object = If(rowTask.IsNull(u_dataColumn), Nothing, rowTask(u_dataColumn))
                            Dim objValueOriginal As Object = If(rowTask.IsNull(u_dataColumn, DataRowVersion.Original), Nothing, rowTask(u_dataColumn, DataRowVersion.Original))
                            Dim boIsEqual As Boolean = True

                            ' A value that is Nothing on one side only counts as a change. When
                            ' both sides have values, Equals decides, and for the list, dictionary
                            ' and exception columns that compares object references, not contents.
                            If objValueOriginal Is Nothing AndAlso objValue IsNot Nothing Then

                                boIsEqual = False
                            End If
                            If boIsEqual AndAlso objValueOriginal IsNot Nothing AndAlso objValue Is Nothing Then

                                boIsEqual = False
                            End If
                            If boIsEqual AndAlso objValueOriginal IsNot Nothing AndAlso objValue IsNot Nothing Then

                                boIsEqual = objValue.Equals(objValueOriginal)
                            End If
                            If Not (boIsEqual) Then
                                '
                                ' Adding unequal updated values to the update statement
                                '
                                Dim sParameterName As String = String.Format("@{0}", u_dataColumn.ColumnName)
                                Dim objSerializedValue As Object = If(objValue Is Nothing, _
                                                                        Nothing, _
                                                                        proColumnValueSerializer(u_dataColumn.ColumnName, objValue))
                                Dim objDBParameters As Common.DbParameter = u_dataTools.Activate(Of Common.DbParameter)(sParameterName, If(objSerializedValue Is Nothing, DBNull.Value, objSerializedValue))

                                m_lisDbParamaters.Add(objDBParameters)

                                If intColumnCounter > 0 Then

                                    m_sbStatement.Append(" , ")
                                End If
                                m_sbStatement.AppendFormat(" {0}={1} ", u_dataColumn.ColumnName, sParameterName)
                                intColumnCounter += 1
                            End If
                            ' The GUID parameter is added for every row so that the WHERE clause
                            ' can bind it, whether or not GUID itself appears in SET.
                            If u_dataColumn.ColumnName = "GUID" Then
                                '
                                ' Adding the primary key parameter used by the WHERE clause
                                '
                                Dim objDBParameters As Common.DbParameter = u_dataTools.Activate(Of Common.DbParameter)("@GUID", objValue)

                                m_lisDbParamaters.Add(objDBParameters)
                            End If
                        Next
                        m_sbStatement.AppendFormat(" WHERE GUID = @GUID ")
                        ' With no changed column no statement runs, boResult stays False, and the
                        ' row remains Modified.
                        If intColumnCounter > 0 Then

                            Using objConnection As Common.DbConnection = _
                            u_dataTools.Activate(Of Common.DbConnection)(m_sConnectionString)

                                objConnection.Open()

                                Using objCommand As Common.DbCommand = u_dataTools.Activate(Of Common.DbCommand)( _
                                        m_sbStatement.ToString, objConnection)

                                    objCommand.Parameters.AddRange(m_lisDbParamaters.ToArray)
                                    boResult = (objCommand.ExecuteNonQuery > 0)
                                End Using
                                objConnection.Close()
                            End Using
                        End If


                    Case DataRowState.Deleted
                        '--------------------------------------------------------------------------------
                        ' Deletes a task instance from the database, using the primary key columns.
                        '--------------------------------------------------------------------------------
                        Dim m_sConnectionString As String = m_appDataConnectionManager.MyConnection("clTaskScheduler.DELETE").ConnectionString
                        Dim u_dataTools As Data.DataToolsFactory = Data.DataToolsFactory.Current(m_appDataConnectionManager.DatabaseType)
                        Dim m_sbStatement As New StringBuilder(" DELETE FROM ")
                        Dim u_dataColumn As DataColumn = rowTask.Table.Columns("GUID")

                        m_sbStatement.Append(TABLE_NAME)
                        m_sbStatement.Append(" WHERE GUID = @GUID ")


                        ' A deleted row has no current version, so the key is read from the
                        ' Original version; reading the current value would throw.
                        Dim objValue As Object = If(rowTask.IsNull(u_dataColumn, DataRowVersion.Original), Nothing, rowTask(u_dataColumn, DataRowVersion.Original))
                        Dim objDBParameters As Common.DbParameter = u_dataTools.Activate(Of Common.DbParameter)("@GUID", objValue)

                        ' All shared timers are disabled while the DELETE runs, which pauses their
                        ' Elapsed events. Afterwards every timer in the dictionary is enabled
                        ' again.
                        If dicInternalTimers IsNot Nothing AndAlso dicInternalTimers.Count > 0 Then

                            For Each m_timerValue As Timer In dicInternalTimers.Values

                                m_timerValue.Enabled = False
                            Next
                        End If

                        Using objConnection As Common.DbConnection = _
                            u_dataTools.Activate(Of Common.DbConnection)(m_sConnectionString)

                            objConnection.Open()

                            Using objCommand As Common.DbCommand = _
                            u_dataTools.Activate(Of Common.DbCommand)(m_sbStatement.ToString, objConnection)

                                objCommand.Parameters.Add(objDBParameters)
                                boResult = (objCommand.ExecuteNonQuery > 0)

                            End Using
                            objConnection.Close()
                        End Using

                        If dicInternalTimers IsNot Nothing AndAlso dicInternalTimers.Count > 0 Then

                            For Each m_timerValue As Timer In dicInternalTimers.Values

                                m_timerValue.Enabled = True
                            Next
                        End If

                End Select

            Else

                ' With UseDatabase False nothing is written, yet the result is True. The
                ' AcceptChanges below therefore still commits the change in memory: a Deleted row
                ' leaves the table, and Save() counts the row as saved.
                App.BaseApp.Current.GlobalLogger.AppendLine(TABLE_NAME, _
                                                                enGlobalLoggerSeverity.Warning, _
                                                                "Cannot save: property UseDatabase is False")
                boResult = True
            End If

            If boResult Then

                ' AcceptChanges turns Added and Modified rows into Unchanged rows and removes
                ' Deleted rows, so the same change is not written twice.
                rowTask.AcceptChanges()

            End If
            Return boResult
        End Function


        ''' <summary>
        ''' Names of the wirings currently in place: ApplicationLaunch, ApplicationExit, Idle, and
        ''' one Timer{seconds} key for each timer with Elapsed attached. It is checked before each
        ''' AddHandler so that no handler is attached twice.
        ''' </summary>
        Private lisHandlers As List(Of String)

        ''' <summary>
        ''' Gets or sets the HasHandler property for a given event name.
        ''' </summary>
        ''' <param name="sEventName">A given event name.</param>
        Protected Overridable Property HasHandler(sEventName As String) As Boolean

            Get
                ' False while no name has been recorded.
                Dim boResult = False

                If lisHandlers IsNot Nothing Then

                    boResult = lisHandlers.Contains(sEventName)
                End If
                Return boResult
            End Get


            Set(value As Boolean)

                ' An empty event name clears the internal list of handlers
                If String.IsNullOrEmpty(sEventName) Then

                    lisHandlers = Nothing
                Else

                    If lisHandlers Is Nothing Then

                        lisHandlers = New List(Of String) From {sEventName}
                    Else

                        ' Removing the name first and adding it back only for True keeps at most
                        ' one copy of each name; setting False just removes it.
                        If lisHandlers.Contains(sEventName) Then

                            lisHandlers.Remove(sEventName)
                        End If
                        If value Then

                            lisHandlers.Add(sEventName)
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' One shared timer per interval length, keyed by whole seconds, so all tasks with the same
        ''' interval use the same timer. AsyncTimer_Elapsed removes and disposes a timer once no
        ''' task matches it.
        ''' </summary>
        Private dicInternalTimers As Dictionary(Of Integer, Timer)

        ''' <summary>
        ''' Returns the timer for iSeconds, creating it on first request with an interval of
        ''' iSeconds * 1000 milliseconds; e.g. 90 gives 90,000. A new timer starts disabled, and
        ''' proManageHandlesAndTimersForRow attaches Elapsed and enables it.
        ''' </summary>
        Protected Overridable ReadOnly Property InternalTimer(iSeconds As Integer) As System.Timers.Timer

            Get
                Dim objResult As Timer = Nothing

                If dicInternalTimers IsNot Nothing Then

                    If Not (dicInternalTimers.TryGetValue(iSeconds, objResult)) Then

                        objResult = New Timer(iSeconds * 1000)
                        ' A Nothing SynchronizingObject makes Elapsed fire on a thread-pool
                        ' thread. The Elapsed handlers therefore run off the UI thread, and
                        ' UI-bound steps check clThreadSafeCalls.InvokeRequired, as the execution
                        ' code does.
                        objResult.SynchronizingObject = Nothing
                        dicInternalTimers.Add(iSeconds, objResult)
                    End If
                Else

                    objResult = New Timer(iSeconds * 1000)
                    objResult.SynchronizingObject = Nothing
                    dicInternalTimers = New Dictionary(Of Integer, Timer) From {{iSeconds, objResult}}
                End If
                Return objResult
            End Get
        End Property

        ''' <summary>
        ''' This procedure loops through a collection of DataRow and executes all tasks whose trigger time
        ''' is reached. Tasks having their FirstTrigger flag set to enTaskFirstTrigger.WhenIdle are queued
        ''' until the application is idle.
        ''' </summary>
        ''' <param name="rowTasks">The collection of data rows being task for the current task scheduler instance.</param>
        ''' <param name="lngCurrentUnixTimeStamp">The current UTC Unix time stamp.</param>
        ''' <returns>A tuple: Item1 contains the number of successul actions (executed tasks) - Item2
        ''' contains the number of tasks in the collection.</returns>
        Protected Overridable Function proExecuteTasks(ByRef rowTasks As EnumerableRowCollection(Of DataRow), _
                                                        lngCurrentUnixTimeStamp As Long) As Tuple(Of Integer, Integer)


            Dim intExecArguments As Integer = 0
            Dim intExecSuccess As Integer = 0

            ' Count evaluates the LINQ query once and the For Each evaluates it again, so Item2
            ' reports the rows matched at the Count call. Rows skipped as not yet due and rows
            ' queued for idle count in Item2 but not in Item1.
            If rowTasks IsNot Nothing AndAlso rowTasks.Count > 0 Then

                intExecArguments = rowTasks.Count

                For Each rowTask As DataRow In rowTasks

                    Dim boResultNotMet As Boolean = False
                    Dim enFirstTrigger As enTaskFirstTrigger = _
                        DirectCast(rowTask.Item("FirstTrigger"), enTaskFirstTrigger)

                    ' The due-time test applies only to date and interval triggers, and only with
                    ' a positive timestamp; the launch and exit handlers pass 0, which runs their
                    ' rows unconditionally. Example: with NextTriggerUnixTimeStamp 1,090 and a
                    ' current time of 1,060, the row is skipped; at 1,090 or later it runs.
                    If lngCurrentUnixTimeStamp > 0 AndAlso _
                        (enFirstTrigger.HasFlag(enTaskFirstTrigger.SpecifiedDateTime) Or _
                        enFirstTrigger.HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval)) Then

                        boResultNotMet = CLng(rowTask.Item("NextTriggerUnixTimeStamp")) > lngCurrentUnixTimeStamp
                    End If

                    If Not (boResultNotMet) Then
                        '
                        ' At this stage, the FirstTrigger constraint is met.
                        '
                        If enFirstTrigger.HasFlag(enTaskFirstTrigger.WhenIdle) AndAlso _
                            clThreadSafeCalls.MainForm IsNot Nothing Then
                            '
                            ' Application is running and FirstTrigger is enTaskFirstTrigger.WhenIdle: we need to handle 
                            ' idle state before executing the task.
                            '
                            SyncLock objIdleTaskRowsLock
                            ' WhenIdle rows are only queued here, and only while a main form
                            ' exists; without one they run at once below. Contains keeps a row
                            ' from being queued twice when several ticks see it before the
                            ' application goes idle.
                            If lisIdleTaskRows Is Nothing Then

                                lisIdleTaskRows = New List(Of DataRow) From {rowTask}
                            ElseIf Not (lisIdleTaskRows.Contains(rowTask)) Then

                                lisIdleTaskRows.Add(rowTask)
                            End If
                            End SyncLock

                        Else

                            ' Each due row runs synchronously, or starts its background thread,
                            ' through proExecuteTask; only a True result counts as a success.
                            If proExecuteTask(rowTask, lngCurrentUnixTimeStamp) Then

                                intExecSuccess += 1
                            End If
                        End If
                    End If
                Next
            End If

            ' Application.Idle is attached at most once, tracked by HasHandler("Idle"), and only
            ' while rows wait and a main form exists. Application_Idle detaches it again after
            ' draining the queue.
            If lisIdleTaskRows IsNot Nothing AndAlso lisIdleTaskRows.Count > 0 AndAlso _
                Not (Me.HasHandler("Idle")) AndAlso clThreadSafeCalls.MainForm IsNot Nothing Then

                Dim objDelegateProc As New EventHandler(Sub(sender As Object, e As EventArgs)
                                                            AddHandler Application.Idle, AddressOf Application_Idle
                                                            Me.HasHandler("Idle") = True
                                                        End Sub)

                ' Timer callbacks arrive off the UI thread, so the subscription is marshalled to
                ' it when required. Application.Idle belongs to the thread whose message loop
                ' raises it.
                If clThreadSafeCalls.InvokeRequired Then

                    clThreadSafeCalls.Invoke(objDelegateProc, Me, Nothing)
                Else

                    objDelegateProc.Invoke(Me, Nothing)
                End If
            End If

            Return Tuple.Create(intExecSuccess, intExecArguments)
        End Function

        ''' <summary>
        ''' Executes a task in the arguments: the task row being loaded with data from the DataTable in the
        ''' internal dataset (<see cref="InternalDataset"></see>).
        ''' </summary>
        ''' <param name="rowTask">The row containing data for the task that will be executed. Once obtained
        ''' by calling the clTaskWrapper.InternalRow property.</param>
        ''' <param name="lngCurrentUnixTimeStamp">The current UTC Unix time stamp.</param>
        ''' <returns>True if the task was successfully executed (the method executes a task targets through
        ''' proExecuteTaskInCurrentThread), False otherwise.</returns>
        Protected Overridable Function proExecuteTask(rowTask As DataRow, lngCurrentUnixTimeStamp As Long) As Boolean

            ' The Nothing and Deleted checks throw outside the Try, so the caller receives those
            ' exceptions and AfterExecuteTask is not raised for them.
            Dim boSuccess As Boolean = False
            Dim boAsyncExecuteDone As Boolean = False

            If rowTask Is Nothing Then

                Throw New ArgumentException("Parameter rowTask cannot be nothing")
            ElseIf rowTask.RowState = DataRowState.Deleted Then

                Throw New ArgumentException("The property RowState for parameter rowTask cannot be set to Deleted")
            Else

                Try

                    Dim byScope As enTaskScope = DirectCast(rowTask.Item("Scope"), enTaskScope)
                    Dim enTrigger As enTaskFirstTrigger = DirectCast(rowTask.Item("FirstTrigger"), enTaskFirstTrigger)
                    Dim lngInterval As Long = DirectCast(rowTask.Item("Interval"), Long)

                    ' A task whose Scope or FirstTrigger is None is skipped without
                    ' BeforeExecuteTask or any target running. One-shot tasks reach FirstTrigger
                    ' None after their first success, and that is how they stop running.
                    If byScope <> enTaskScope.None AndAlso _
                        enTrigger <> enTaskFirstTrigger.None Then

                        ' BeforeExecuteTask handlers receive the live row and can edit it or
                        ' cancel. A cancel skips the run and leaves every trigger field unchanged.
                        boSuccess = OnBeforeExecuteTask(rowTask)

                        If boSuccess Then

                            Dim gGUID As Guid = CType(rowTask.Item("GUID"), Guid)
                            Dim cTaskWrapper As clTaskWrapper = Nothing

                            If dicTasks IsNot Nothing AndAlso dicTasks.Count > 0 AndAlso _
                                Not dicTasks.TryGetValue(gGUID, cTaskWrapper) Then

                                cTaskWrapper = Nothing
                            End If

                            If cTaskWrapper Is Nothing Then

                                cTaskWrapper = New clTaskWrapper(rowTask, Me)
                                Me.Tasks(gGUID) = cTaskWrapper
                            End If

                            ' The background path is taken only from the main thread, so an
                            ' InBackground task reached from a timer thread runs synchronously
                            ' here. boAsyncExecuteDone tells the Finally that the worker thread
                            ' raises AfterExecuteTask itself.
                            If cTaskWrapper.InBackground AndAlso _
                                clThreadSafeCalls.IsMainThread Then
                                ' Handling task execution asynchronously
                                boAsyncExecuteDone = True
                                boSuccess = proExecuteTaskInBackGroundThread(rowTask, cTaskWrapper, lngCurrentUnixTimeStamp)
                            Else
                                ' Handling task execution synchronously (so we need to call "set row triggered at")
                                boSuccess = proExecuteTaskInCurrentThread(cTaskWrapper)

                                ' Recurring tasks get their next due time from this run's
                                ' timestamp, whether or not the run succeeded. Example: a current
                                ' time of 1,060 and an interval of 3,000,000,000 ticks (300
                                ' seconds) give 1,360. With a timestamp of 0, from launch or exit,
                                ' the due time is left unchanged.
                                If enTrigger.HasFlag(enTaskFirstTrigger.AtEveryOccurences) AndAlso _
                                    lngInterval > 0 AndAlso _
                                    lngCurrentUnixTimeStamp > 0 Then
                                    '
                                    ' Defining next execution date if recursion is set to true
                                    '
                                    rowTask("NextTriggerUnixTimeStamp") = lngCurrentUnixTimeStamp + (lngInterval \ TimeSpan.TicksPerSecond)
                                End If

                                If boSuccess Then

                                    ' A one-shot task is disarmed by setting FirstTrigger to None,
                                    ' which the None check above then rejects on any later call.
                                    If Not (enTrigger.HasFlag(enTaskFirstTrigger.AtEveryOccurences)) Then

                                        rowTask("FirstTrigger") = enTaskFirstTrigger.None
                                    End If

                                    ' Runs from launch, exit or any other call with a zero
                                    ' timestamp record the current time instead of 0.
                                    rowTask("LastTriggerUnixTimeStamp") = If(lngCurrentUnixTimeStamp = 0, _
                                                                                TimeUtils.FromDateTimeToUTCUnixTimeStamp(Now), _
                                                                                lngCurrentUnixTimeStamp)
                                    ' The counter and trigger changes are written at once through
                                    ' Save(DataRow). That issues an UPDATE for a row already
                                    ' stored, or an INSERT for a row still in the Added state.
                                    rowTask("TotalCounter") = rowTask("TotalCounter") + 1
                                    ' Saving the current row and associated task status
                                    Me.Save(rowTask)
                                End If
                            End If
                        End If
                    End If

                Catch objException As Exception

                    ' Exceptions from handlers or from Save are logged, and the run counts as
                    ' failed.
                    boSuccess = False
                    App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
                Finally

                    ' AfterExecuteTask is raised here for every synchronous outcome, including
                    ' skipped, cancelled and failed runs.
                    If Not boAsyncExecuteDone Then

                        boSuccess = OnAfterExecuteTask(rowTask)
                    End If
                End Try
            End If

            Return boSuccess
        End Function


        ''' <summary>
        ''' Executes a task in the current thread:
        '''   1) executes targets' handlers to the TaskInit event (<see cref="ITaskTarget.TaskInitDelegate"></see>)
        '''   2) executes targets' handlers to the TaskExecute event (<see cref="ITaskTarget.TaskExecuteDelegate"></see>)
        '''   3) executes targets' handlers to the TaskTerminate event (<see cref="ITaskTarget.TaskTerminateDelegate"></see>)
        ''' </summary>
        ''' <param name="cTask">A <see cref="clTaskWrapper"></see> instance holding data for the task.</param>
        ''' <returns>True if the task was successfully executed, False otherwise.</returns>
        Protected Overridable Function proExecuteTaskInCurrentThread(cTask As clTaskWrapper) As Boolean

            ' The stopwatch starts before targets are resolved, so the elapsed time logged at
            ' termination includes creating the targets and running every earlier target in the
            ' list.
            Dim boSuccess As Boolean = False
            Dim swTimer As Stopwatch = Stopwatch.StartNew

            Try

                If cTask Is Nothing Then

                    Throw New ArgumentNullException("Parameter cTask cannot be Nothing")
                Else

                    Dim lisTaskTargetInstances As List(Of ITaskTarget) = Nothing
                    ' A subscribed instance, if there is one, is the only target used; the
                    ' registered types are instantiated only when no instance is subscribed under
                    ' the task's name.
                    Dim taskTarget As ITaskTarget = Me.Subscribers(cTask.Name)

                    If taskTarget IsNot Nothing Then

                        lisTaskTargetInstances = New List(Of ITaskTarget) From {taskTarget}

                    Else

                        ' Each registered type under the name gets a fresh instance for this run,
                        ' so state held in such targets does not carry over between runs.
                        Dim rowTaskTargetTypes As DataRow = Me.TableTaskTargetsTypes.Rows.Find(cTask.Name)

                        If rowTaskTargetTypes IsNot Nothing Then
                            ' Will contain at least one TaskTarget
                            Dim lisTypes = DirectCast(rowTaskTargetTypes("Types"), List(Of Type))

                            For Each ty As Type In lisTypes
                                ' Handling constructor parameters
                                Dim lisConstructorParameters = DirectCast(cTask.ConstructorParameters, List(Of Object))
                                Dim objTaskTarget As ITaskTarget = Nothing

                                If lisConstructorParameters IsNot Nothing AndAlso _
                                    lisConstructorParameters.Count > 0 Then

                                    ' Activator chooses a constructor matching the stored
                                    ' parameters by their runtime types. With no parameters, the
                                    ' public parameterless constructor is used; False means
                                    ' non-public constructors are not considered.
                                    objTaskTarget = DirectCast(Activator.CreateInstance(ty, lisConstructorParameters.ToArray), ITaskTarget)

                                Else
                                    ' The target implements the empty constructor
                                    objTaskTarget = DirectCast(Activator.CreateInstance(ty, False), ITaskTarget)
                                End If
                                If objTaskTarget IsNot Nothing Then

                                    If lisTaskTargetInstances Is Nothing Then

                                        lisTaskTargetInstances = New List(Of ITaskTarget) From {objTaskTarget}

                                    Else

                                        lisTaskTargetInstances.Add(objTaskTarget)

                                    End If
                                End If
                            Next
                        End If
                    End If

                    ' At this stage, we have the target instances in a list
                    If lisTaskTargetInstances IsNot Nothing AndAlso _
                        lisTaskTargetInstances.Count > 0 Then
                        ' Executing tasks for subscribed targets (all targets for the same task name)
                        Dim intSuccess As Integer = 0

                        ' Each target runs Init, Execute and Terminate in that order, and each
                        ' stage is gated by the one before. A Cancel set by a stage's delegate, or
                        ' a False from the matching cTask hook, stops that target. All stages
                        ' share one CancelEventArgs, so a Cancel left set also fails the following
                        ' checks.
                        For Each subscriber As ITaskTarget In lisTaskTargetInstances

                            If subscriber IsNot Nothing Then
                                '------------------------------------------------------------------------------------------------
                                ' First the Init() method is executed
                                '------------------------------------------------------------------------------------------------
                                Dim delEvent As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = subscriber.TaskInitDelegate
                                Dim objEventArgs As CancelEventArgs(Of clTaskWrapper) _
                                                    = New CancelEventArgs(Of clTaskWrapper)(cTask)

                                ' Reset for each target, so a target without an Init delegate
                                ' starts as successful.
                                boSuccess = True

                                If delEvent IsNot Nothing Then
                                    App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                                enGlobalLoggerSeverity.Info, _
                                                                                "Initializing task ({0} - {1})", _
                                                                                {cTask.Name, cTask.TaskGUID.ToString})
                                    delEvent.Invoke(Me, objEventArgs)

                                    boSuccess = Not (objEventArgs.Cancel)
                                End If
                                '------------------------------------------------------------------------------------------------
                                ' Second the Execute() method is executed
                                '------------------------------------------------------------------------------------------------
                                If boSuccess Then

                                    boSuccess = cTask.OnTaskInit

                                    If boSuccess Then

                                        delEvent = subscriber.TaskExecuteDelegate

                                        If delEvent IsNot Nothing Then
                                            ' The call is marshalled to the UI thread only for
                                            ' foreground tasks reached off that thread; background
                                            ' tasks run Execute on whatever thread got here. Init
                                            ' and Terminate are always invoked on the current
                                            ' thread.
                                            Dim boInvokeRequired As Boolean = _
                                                Not (cTask.InBackground) AndAlso _
                                                clThreadSafeCalls.InvokeRequired

                                            ' We reset the exception if any, so we know if there was any issue during the execution of the task
                                            cTask.LastTriggerException = Nothing
                                            cTask.LastTriggerStatusMessage = String.Empty

                                            If boInvokeRequired Then
                                                App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                                            enGlobalLoggerSeverity.Info, _
                                                                                            "Executing task in main thread ({0} - {1})", _
                                                                                            {cTask.Name, cTask.TaskGUID.ToString})
                                                ' Invoking on main thread: executing the Execute method 
                                                clThreadSafeCalls.Invoke(delEvent, Me, objEventArgs)
                                            Else

                                                If cTask.InBackground Then
                                                    App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                                            enGlobalLoggerSeverity.Info, _
                                                                                            "Executing task in background ({0} - {1})", _
                                                                                            {cTask.Name, cTask.TaskGUID.ToString})
                                                Else
                                                    App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                                            enGlobalLoggerSeverity.Info, _
                                                                                            "Executing task in main thread ({0} - {1})", _
                                                                                            {cTask.Name, cTask.TaskGUID.ToString})

                                                End If
                                                delEvent.Invoke(Me, objEventArgs)
                                            End If
                                            boSuccess = Not (objEventArgs.Cancel)
                                        End If
                                        '------------------------------------------------------------------------------------------------
                                        ' Third the Terminate() method is executed
                                        '------------------------------------------------------------------------------------------------
                                        If boSuccess Then

                                            boSuccess = cTask.OnTaskExecute

                                            If boSuccess Then

                                                delEvent = subscriber.TaskTerminateDelegate

                                                If delEvent IsNot Nothing Then

                                                    App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                                                            enGlobalLoggerSeverity.Info, _
                                                                                                            "Terminating task ({0} - {1}). Elapsed time: {2}.", _
                                                                                                            {cTask.Name, cTask.TaskGUID.ToString, swTimer.Elapsed.ToString})
                                                    delEvent.Invoke(Me, objEventArgs)

                                                    boSuccess = Not (objEventArgs.Cancel)
                                                End If
                                                If boSuccess Then

                                                    boSuccess = cTask.OnTaskTerminate
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                If boSuccess Then

                                    intSuccess += 1
                                End If
                            End If
                        Next

                        ' The task succeeds only when every target completed all three stages.
                        ' With no targets, e.g. an unregistered name, the result stays False.
                        boSuccess = intSuccess = lisTaskTargetInstances.Count
                    End If
                End If

            Catch objException As Exception

                ' An exception in any target ends the loop, so later targets do not run for this
                ' execution.
                App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, _
                                                            enGlobalLoggerSeverity.Warning, _
                                                            "Exception when handling a task", _
                                                            objException)
                boSuccess = False

            Finally

                swTimer.Stop()
                swTimer = Nothing
            End Try

            Return boSuccess
        End Function

        ''' <summary>
        ''' Executes a task in a background thread 
        ''' </summary>
        ''' <param name="rowTask">The row containing data for the task that will be executed. Once obtained
        ''' by calling the clTaskWrapper.InternalRow property.</param>
        ''' <param name="cTask">A clTaskWrapper instance holding data for the task.</param>
        ''' <param name="lngCurrentUnixTimeStamp">The current UTC Unix time stamp.</param>
        ''' <returns>True if the background thread was started, False otherwise.</returns>
        Protected Overridable Function proExecuteTaskInBackGroundThread(rowTask As DataRow, _
                                                                        cTask As clTaskWrapper, _
                                                                        lngCurrentUnixTimeStamp As Long) As Boolean

            ' Returns True as soon as the thread starts; the task's own outcome is handled inside
            ' the thread and never reaches the caller.
            Dim boSuccess As Boolean = False

            Try

                If cTask Is Nothing Then

                    Throw New ArgumentNullException("Parameter cTask cannot be Nothing")
                Else
                    ' The task is executed in a new background thread
                    Dim ts As ThreadStart = New ThreadStart(Sub()

                                                                Try

                                                                    ' The worker repeats the bookkeeping of the
                                                                    ' synchronous path in proExecuteTask: the next due
                                                                    ' time for recurring tasks, disarming one-shot
                                                                    ' tasks, the last trigger time, the counter and
                                                                    ' Save, then AfterExecuteTask. The trigger flags are
                                                                    ' read from cTask.FirstTrigger rather than from the
                                                                    ' row.
                                                                    Dim boTaskSuccess As Boolean = proExecuteTaskInCurrentThread(cTask)
                                                                    Dim lngInterval As Long = DirectCast(rowTask.Item("Interval"), Long)

                                                                    If cTask.FirstTrigger.HasFlag(enTaskFirstTrigger.AtEveryOccurences) AndAlso _
                                                                        lngInterval > 0 AndAlso _
                                                                        lngCurrentUnixTimeStamp > 0 Then
                                                                        '
                                                                        ' Defining next execution date if recursion is set to true
                                                                        '
                                                                        rowTask("NextTriggerUnixTimeStamp") = lngCurrentUnixTimeStamp + (lngInterval \ TimeSpan.TicksPerSecond)
                                                                    End If

                                                                    If boTaskSuccess Then

                                                                        If Not (cTask.FirstTrigger.HasFlag(enTaskFirstTrigger.AtEveryOccurences)) Then

                                                                            rowTask("FirstTrigger") = enTaskFirstTrigger.None
                                                                        End If
                                                                        rowTask("LastTriggerUnixTimeStamp") = If(lngCurrentUnixTimeStamp = 0, _
                                                                                                                  TimeUtils.FromDateTimeToUTCUnixTimeStamp(Now), _
                                                                                                                  lngCurrentUnixTimeStamp)
                                                                        rowTask("TotalCounter") = rowTask("TotalCounter") + 1
                                                                        ' Saving the current row and associated task status
                                                                        Me.Save(rowTask)

                                                                    End If

                                                                    ' AfterExecuteTask is raised on the worker thread
                                                                    ' after Save, whether the task succeeded or not. An
                                                                    ' exception before this point skips it and is only
                                                                    ' logged.
                                                                    Me.OnAfterExecuteTask(rowTask)

                                                                Catch objException As Exception

                                                                    App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, _
                                                                                                            objException)
                                                                End Try

                                                            End Sub)
                    Dim thr As New Thread(ts)

                    ' IsBackground lets the process end without waiting for a running task. The
                    ' cultures are copied from My.Application so that formatting inside the task
                    ' matches the application's.
                    thr.Name = String.Format("ExecuteTask{0}", cTask.Name)
                    thr.IsBackground = True
                    thr.CurrentCulture = My.Application.Culture
                    thr.CurrentUICulture = My.Application.UICulture

                    thr.Start()
                    boSuccess = True
                End If

            Catch objException As Exception

                App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, _
                                                        enGlobalLoggerSeverity.Warning, _
                                                        "Exception when handling a background task", _
                                                        objException)
                boSuccess = False

            End Try

            Return boSuccess
        End Function

        ''' <summary>
        ''' Searches assembly files present in the directory, and adds all <see cref="ITaskTarget"></see> objects
        ''' created from any <see cref="TaskTargetAttribute"></see> for
        ''' each type found. Found types are stored in <see cref="TableTaskTargetsTypes"></see>.
        ''' </summary>
        ''' <param name="sTaskTargetTypesDirectory">The directory to search for task target types.</param>
        Protected Sub proAddTaskTargetTypes(sTaskTargetTypesDirectory As String)

            ' Only *.dll files directly in the directory are scanned, not subfolders. Each file is
            ' loaded with errors suppressed, so a file that is not a .NET assembly, or cannot be
            ' loaded, is skipped.
            Dim ary As String() = Directory.GetFiles(sTaskTargetTypesDirectory, "*.dll")

            If ary IsNot Nothing AndAlso ary.Length > 0 Then

                For Each sAsmFile As String In ary

                    proAddTaskTargetTypes(sAsmFile, False)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Searches types in the assembly file, and adds all <see cref="ITaskTarget"></see> objects
        ''' created from any <see cref="TaskTargetAttribute"></see> for
        ''' each type found. Found types are stored in <see cref="TableTaskTargetsTypes"></see>.
        ''' </summary>
        ''' <param name="sAsmFile">Assembly file to scan for types.</param>
        ''' <param name="throwIfError">True to let loading errors be thrown.</param>
        Protected Sub proAddTaskTargetTypes(sAsmFile As String, throwIfError As Boolean)

            ' The exception filter swallows errors only when throwIfError is False; with True they
            ' propagate. Because the type scan runs inside the Try, failures there, such as
            ' GetTypes throwing, are covered as well.
            Try
                Dim asm As Assembly = Assembly.LoadFile(sAsmFile)

                proAddTaskTargetTypes(asm)

            Catch ex As Exception When Not (throwIfError)
            End Try
        End Sub

        ''' <summary>
        ''' Searches types in the assembly, and adds all <see cref="ITaskTarget"></see> objects
        ''' created from any <see cref="TaskTargetAttribute"></see> for
        ''' each type found. Found types are stored in <see cref="TableTaskTargetsTypes"></see>.
        ''' </summary>
        ''' <param name="asm">Assembly to scan for types.</param>
        Protected Sub proAddTaskTargetTypes(asm As Assembly)

            ' Every type in the assembly is inspected. A type may carry several
            ' TaskTargetAttribute entries, and each one that qualifies registers the type under
            ' its own name.
            For Each ty As Type In asm.GetTypes

                ' Fetching the ConfigurationDefaultValues attribute for the current Type
                Dim cConfigurationDefaultValues As TaskTargetConfigurationDefaultValuesAttribute = _
                                DirectCast(Attribute.GetCustomAttribute(ty, GetType(TaskTargetConfigurationDefaultValuesAttribute), False), TaskTargetConfigurationDefaultValuesAttribute)
                ' Fetching custom task target attributes for the current Type
                Dim aryAttributes As TaskTargetAttribute() = _
                    DirectCast(Attribute.GetCustomAttributes(ty, GetType(TaskTargetAttribute), False), TaskTargetAttribute())


                If aryAttributes IsNot Nothing AndAlso aryAttributes.Length > 0 Then

                    For Each ttattr As TaskTargetAttribute In aryAttributes

                        ' An attribute counts only when the type implements ITaskTarget and the
                        ' attribute's Localisation equals the scheduler's, ignoring case. A target
                        ' can therefore declare one attribute per language and only the matching
                        ' one is used.
                        If ttattr IsNot Nothing AndAlso _
                            GetType(ITaskTarget).IsAssignableFrom(ty) AndAlso _
                            String.Compare(Me.Localisation, ttattr.Localisation, True) = 0 Then
                            ' Setting missing default values to the configuration attributes
                            If cConfigurationDefaultValues Is Nothing Then
                                ' If the target is not overriding the default values, we create an instance, just
                                ' to create default values for the required attributes
                                cConfigurationDefaultValues = New TaskTargetConfigurationDefaultValuesAttribute(ttattr.Name, _
                                                                                                                ttattr.Localisation)
                            End If
                            ' The defaults object is attached to the attribute, where
                            ' NewTask(DataRow) reads it back through ConfigurationDefaultValues.
                            ttattr.ConfigurationDefaultValues = cConfigurationDefaultValues

                            proSubscribe(ttattr, ty)
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' Adds or updates the type row for cAttr.Name. A new name gets a row with a one-type list;
        ''' for an existing name, cAttr replaces the previous attribute and the type is appended if
        ''' absent. Example: two types both named Backup share one row whose list holds both, and
        ''' each run instantiates both. Returns True in either case.
        ''' </summary>
        Protected Function proSubscribe(cAttr As TaskTargetAttribute, tyTarget As Type) As Boolean

            Dim boSuccess As Boolean = False
            Dim tblData As DataTable = Me.TableTaskTargetsTypes
            Dim sName As String = cAttr.Name
            Dim rowTypes As DataRow = tblData.Rows.Find(sName)

            If rowTypes Is Nothing Then

                rowTypes = tblData.NewRow
                rowTypes("Name") = sName
                rowTypes("Attribute") = cAttr
                rowTypes("Types") = New List(Of Type) From {tyTarget}
                tblData.Rows.Add(rowTypes)
                ' Changes are accepted at once, so the types table never holds pending rows and
                ' Rows.Find and later deletions work on committed rows.
                tblData.AcceptChanges()

                boSuccess = True
            Else

                Dim lisTypes As List(Of Type) = _
                    DirectCast(rowTypes("Types"), List(Of Type))

                rowTypes("Attribute") = cAttr

                If Not (lisTypes.Contains(tyTarget)) Then

                    lisTypes.Add(tyTarget)
                End If
                tblData.AcceptChanges()

                boSuccess = True
            End If
            Return boSuccess
        End Function

        ''' <summary>
        ''' Removes tyTarget from every name's type list and deletes each row whose list is empty
        ''' afterwards, including rows whose list was already empty. Returns True whenever the table
        ''' has at least one row, whether or not the type was found.
        ''' </summary>
        Protected Function proUnSubscribe(tyTarget As Type) As Boolean

            Dim boSuccess As Boolean = False
            Dim rowTarget As DataTable = Me.TableTaskTargetsTypes
            Dim lisTypesToDelete As New List(Of DataRow)(5)

            For Each rowTypes As DataRow In rowTarget.Rows

                Dim lisTypes As List(Of Type) = _
                        DirectCast(rowTypes("Types"), List(Of Type))

                If lisTypes.Contains(tyTarget) Then

                    lisTypes.Remove(tyTarget)
                End If

                If lisTypes.Count = 0 Then

                    lisTypesToDelete.Add(rowTypes)
                End If

                boSuccess = True
            Next

            ' Rows are deleted after the loop, and AcceptChanges then removes them from the table
            ' for good, so Find no longer returns them.
            If lisTypesToDelete.Count > 0 Then

                For Each rowTypes As DataRow In lisTypesToDelete

                    rowTypes.Delete()
                Next
            End If

            rowTarget.AcceptChanges()

            Return boSuccess
        End Function


        ''' <summary>
        ''' Serializes the Object value in parameter based on the column name.
        ''' </summary>
        ''' <param name="sColumnName">The name of the column being serialized.</param>
        ''' <param name="objValue">The value to be serialized.</param>
        ''' <returns>The serialized value.</returns>
        Protected Function proColumnValueSerializer(sColumnName As String, objValue As Object) As Object

            ' The three object columns become JSON text through JSON.Instance.ToJSON; all other
            ' values pass through unchanged. Save maps Nothing to DBNull before calling this, so
            ' objValue is not Nothing here on that path.
            Dim objResult As Object = Nothing

            If sColumnName = "ConstructorParameters" Or _
                sColumnName = "Configuration" Or _
                sColumnName = "LastTriggerException" Then

                objResult = JSON.Instance.ToJSON(objValue)
            ElseIf objValue IsNot Nothing Then

                objResult = objValue
            End If

            Return objResult
        End Function

        ''' <summary>
        ''' De-serializes the Object value in parameter based on the column name.
        ''' </summary>
        ''' <param name="sColumnName">The name of the column being de-serialized.</param>
        ''' <param name="objValue">The value to be de-serialized.</param>
        ''' <returns>The de-serialized value.</returns>
        Protected Function proColumnValueDeSerializer(ByVal sColumnName As String, ByVal objValue As Object) As Object

            ' Reverses proColumnValueSerializer: the JSON text of the three object columns is
            ' parsed into List(Of Object), Dictionary(Of String, String) and Exception, and other
            ' values pass through. objValue must not be Nothing for those three columns; Load
            ' ensures this by testing for DBNull first.
            Dim objResult As Object = Nothing

            If sColumnName = "ConstructorParameters" Then

                objResult = JSON.Instance.ToObject(Of List(Of Object))(objValue.ToString)
            ElseIf sColumnName = "Configuration" Then

                objResult = JSON.Instance.ToObject(Of Dictionary(Of String, String))(objValue.ToString)
            ElseIf sColumnName = "LastTriggerException" Then

                objResult = JSON.Instance.ToObject(Of Exception)(objValue.ToString)
            ElseIf objValue IsNot Nothing Then

                objResult = objValue
            End If

            Return objResult
        End Function

        ''' <summary>
        ''' This method wires up the timers and the application events needed to execute the task held
        ''' by the row.
        ''' </summary>
        ''' <param name="rowTask">The task row from the DataTable, which is part of the InternalDataset (object
        '''  <see cref="System.Data.DataSet"></see>).</param>
        Protected Function proManageHandlesAndTimersForRow(rowTask As DataRow) As Boolean

            ' Wires at most one timer per call. A date trigger selects the shared 60-second timer
            ' and an interval trigger selects the timer for its interval length; when both flags
            ' are set, the interval timer is the one wired. Launch and exit triggers attach their
            ' handlers once per scheduler, and rows outside the current scope, unless Global, get
            ' nothing wired.
            Dim boSuccess As Boolean = True
            Dim sTimerInternalKey As String = String.Empty
            Dim objInternalTimer As Timer = Nothing

            Try

                ' Managing local events handlers for the current task
                Dim byScope As enTaskScope = CByte(rowTask("Scope"))
                ' The flags are read as Byte and converted to the enums. Scope and FirstTrigger
                ' are non-null columns, so the conversions hold for any row in the table.
                Dim enFirstTrigger As enTaskFirstTrigger = CByte(rowTask("FirstTrigger"))

                ' Wiring up a 60 seconds timer for tasks fired at a specified date and time
                If enFirstTrigger.HasFlag(enTaskFirstTrigger.SpecifiedDateTime) AndAlso _
                    (byScope.HasFlag(Me.CurrentScope) Or byScope.HasFlag(enTaskScope.Global)) Then
                    ' Initializing internal timer
                    sTimerInternalKey = "Timer60"
                    ' Initializing a 60 secs timer
                    objInternalTimer = Me.InternalTimer(60)
                    App.BaseApp.Current.GlobalLogger.AppendLine(TABLE_NAME, _
                                                    enGlobalLoggerSeverity.Info, _
                                                    "Created new timer with 60 seconds interval")
                End If

                ' Wiring up a timer for tasks fired at a specified time interval
                If enFirstTrigger.HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval) AndAlso _
                    (byScope.HasFlag(Me.CurrentScope) Or byScope.HasFlag(enTaskScope.Global)) Then
                    ' Initializing internal timer, if internal timer is to be fired every X seconds
                    Dim lngInterval As Long = CLng(rowTask("Interval"))
                    Dim tsInterval As New TimeSpan(lngInterval)
                    ' The tick interval becomes whole seconds through CInt, and any value that
                    ' rounds to 0 is raised to 1. Example: 900,000,000 ticks is 90 seconds, giving
                    ' the key Timer90 and a 90,000 ms timer.
                    Dim intInterval As Integer = CInt(tsInterval.TotalSeconds)

                    If intInterval <= 0 Then

                        intInterval = 1
                    End If
                    ' Initializing internal timer
                    sTimerInternalKey = String.Format("Timer{0}", intInterval)
                    objInternalTimer = Me.InternalTimer(intInterval)
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                        enGlobalLoggerSeverity.DBGInfo, _
                                                                        "Created new timer with {0} seconds interval", _
                                                                        intInterval)
                End If

                ' Wiring up any targets that are called when the application launches
                If enFirstTrigger.HasFlag(enTaskFirstTrigger.ApplicationLaunch) AndAlso _
                    Not (Me.HasHandler("ApplicationLaunch")) AndAlso _
                    (byScope.HasFlag(Me.CurrentScope) Or byScope.HasFlag(enTaskScope.Global)) Then

                    ' The launch handler is attached only once, however many rows have the flag,
                    ' and it detaches itself when the event fires.
                    AddHandler Me.ApplicationLaunch, AddressOf TaskScheduler_ApplicationLunch
                    Me.HasHandler("ApplicationLaunch") = True
                End If

                ' Wiring up any targets that are called when the application exits
                If enFirstTrigger.HasFlag(enTaskFirstTrigger.ApplicationExit) AndAlso _
                    Not (Me.HasHandler("ApplicationExit")) AndAlso _
                    (byScope.HasFlag(Me.CurrentScope) Or byScope.HasFlag(enTaskScope.Global)) Then

                    ' Attaches to the Windows Forms ApplicationExit event, raised when the
                    ' application is shutting down; Dispose detaches it.
                    AddHandler Application.ApplicationExit, AddressOf Application_ApplicationExit
                    Me.HasHandler("ApplicationExit") = True
                End If

            Catch objException As Exception

                boSuccess = False
            Finally

                ' First checking the connection with the event Elapsed if already
                ' subscribed to the current timer
                If Not (String.IsNullOrEmpty(sTimerInternalKey)) AndAlso objInternalTimer IsNot Nothing Then
                    ' Checking connection, or making the connection (if required) with the current timer
                    If Not (Me.HasHandler(sTimerInternalKey)) Then
                        ' Runs in Finally, so a timer obtained before an exception is still wired.
                        ' Elapsed is attached once per key; AsyncTimer_Elapsed detaches and later
                        ' reattaches itself, and this check keeps the two from adding a second
                        ' handler.
                        AddHandler objInternalTimer.Elapsed, AddressOf AsyncTimer_Elapsed
                        Me.HasHandler(sTimerInternalKey) = True
                    End If
                    ' This will raise elapsed events
                    If Not (objInternalTimer.Enabled) Then objInternalTimer.Enabled = True
                End If
            End Try

            Return boSuccess
        End Function

        ''' <summary>
        ''' Handles the ApplicationLaunch event: executes the tasks marked to be fired when the application
        ''' launches.
        ''' </summary>
        ''' <param name="sender">An object representing the sender of this event.</param>
        ''' <param name="e">The arguments of the event: the GUID of the task to execute, or an empty GUID
        ''' for all tasks.</param>
        Private Sub TaskScheduler_ApplicationLunch(sender As Object, e As CancelEventArgs(Of Guid))

            Try
                '
                ' Disconnects from the event: it will never be called again
                '
                RemoveHandler Me.ApplicationLaunch, AddressOf TaskScheduler_ApplicationLunch
                ' Detaching first makes the handler run once. A later OnApplicationLaunch call
                ' reaches this method only if a newly loaded or created launch row attaches it
                ' again.
                Me.HasHandler("ApplicationLaunch") = False
                '
                ' First we try to execute all tasks that are marked with FirstTrigger and enTaskFirstTrigger.ApplicationLaunch
                ' This is done in the current thread (here)
                '
                Dim rowColTasks As EnumerableRowCollection(Of DataRow) = Nothing

                ' An empty Guid selects every live launch task in scope. Any other Guid selects
                ' only that task, and only if it also has the launch flag and is in scope.
                If e.Value = Guid.Empty Then
                    '
                    ' All tasks
                    '
                    rowColTasks = From rowTask In Me.TableTask _
                                  Where rowTask.RowState <> DataRowState.Deleted AndAlso
                                            (DirectCast(rowTask("Scope"), enTaskScope).HasFlag(Me.CurrentScope) Or
                                             DirectCast(rowTask("Scope"), enTaskScope).HasFlag(enTaskScope.Global)) AndAlso
                                            DirectCast(rowTask("FirstTrigger"), enTaskFirstTrigger).HasFlag(enTaskFirstTrigger.ApplicationLaunch) _
                                  Select rowTask
                Else
                    '
                    ' Only one task
                    '
                    rowColTasks = From rowTask In Me.TableTask _
                                  Where rowTask.RowState <> DataRowState.Deleted AndAlso _
                                            CType(rowTask("GUID"), Guid) = e.Value AndAlso _
                                            (DirectCast(rowTask("Scope"), enTaskScope).HasFlag(Me.CurrentScope) Or _
                                             DirectCast(rowTask("Scope"), enTaskScope).HasFlag(enTaskScope.Global)) AndAlso _
                                            DirectCast(rowTask("FirstTrigger"), enTaskFirstTrigger).HasFlag(enTaskFirstTrigger.ApplicationLaunch) _
                                  Select rowTask
                End If
                ' A timestamp of 0 skips the due-time test in proExecuteTasks and makes each run
                ' record the current time as its last trigger.
                proExecuteTasks(rowColTasks, 0)

            Catch objException As Exception

                App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
            End Try
        End Sub

        ''' <summary>
        ''' Used to execute tasks when the application is idle.
        ''' </summary>
        ''' <param name="sender">An object representing the sender of this event.</param>
        ''' <param name="e">An argument representing the sender's arguments in this particular event.</param>
        Private Sub Application_Idle(sender As Object, e As EventArgs)

            Try
                '
                ' Application is on idle, disconnecting from the event so this method will never 
                ' be called again (at least not until a new WhenIdle task is added to the list).
                '
                RemoveHandler Application.Idle, AddressOf Application_Idle
                ' Detaching first means later idle moments do nothing until proExecuteTasks queues
                ' another row and attaches the handler again.
                Me.HasHandler("Idle") = False
                Dim aryIdleRows As DataRow() = Nothing
                '
                ' Application is on idle, we look for tasks in the list of WhenIdle tasks
                '
                If Me.lisIdleTaskRows IsNot Nothing AndAlso _
                    Me.lisIdleTaskRows.Count > 0 Then

                    App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                      enGlobalLoggerSeverity.Info, _
                                                                      "Application is idle: found {0} task(s)", _
                                                                      {Me.lisIdleTaskRows.Count.ToString})

                    ' All queued rows run with this one timestamp, so recurring tasks among them
                    ' get their next due time from the moment the queue was drained.
                    Dim lngCurrentUnixTimeStamp As Long = TimeUtils.FromDateTimeToUTCUnixTimeStamp(Date.Now)

                    SyncLock objIdleTaskRowsLock
                        ' A snapshot is taken under the lock so that timer threads can keep
                        ' queuing while the rows run. Rows queued during the run are not in the
                        ' snapshot and stay queued.
                        aryIdleRows = Me.lisIdleTaskRows.ToArray()
                    End SyncLock

                    For Each rowTask As DataRow In aryIdleRows
                        '
                        ' Executing all queued tasks
                        '
                        proExecuteTask(rowTask, lngCurrentUnixTimeStamp)
                    Next
                End If

                ' If a queued task throws, for example a row deleted since queuing, the loop ends
                ' in the Catch, the rows are not removed and stay queued.
                If aryIdleRows IsNot Nothing Then
                    SyncLock objIdleTaskRowsLock
                        For Each rowDone As DataRow In aryIdleRows
                            ' Only the rows from the snapshot are removed, so anything queued
                            ' meanwhile waits for the next idle moment.
                            lisIdleTaskRows.Remove(rowDone)
                        Next
                    End SyncLock
                End If

            Catch objException As Exception

                App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
            End Try
        End Sub

        ''' <summary>
        ''' Occurs when the application terminates. 
        ''' </summary>
        ''' <param name="sender">An object representing the sender of this event.</param>
        ''' <param name="e">An argument representing the sender's arguments in this particular event.</param>
        Private Sub Application_ApplicationExit(sender As Object, e As EventArgs)

            Try

                ' The handler detaches itself, then runs every live exit task in scope with a
                ' timestamp of 0. Background tasks reached from the UI thread start worker threads
                ' marked IsBackground, which the process does not wait for.
                RemoveHandler Application.ApplicationExit, AddressOf Application_ApplicationExit
                Me.HasHandler("ApplicationExit") = False

                Dim rowColTasks = From rowTask In Me.TableTask _
                                Where rowTask.RowState <> DataRowState.Deleted AndAlso _
                                        (DirectCast(rowTask("Scope"), enTaskScope).HasFlag(Me.CurrentScope) Or _
                                            DirectCast(rowTask("Scope"), enTaskScope).HasFlag(enTaskScope.Global)) AndAlso _
                                        (DirectCast(rowTask("FirstTrigger"), enTaskFirstTrigger).HasFlag(enTaskFirstTrigger.ApplicationExit)) _
                                Select rowTask
                proExecuteTasks(rowColTasks, 0)

            Catch objException As Exception

                App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
            End Try
        End Sub

        ''' <summary>
        ''' Execute tasks when interval (Task.Interval) expire relative to the last execution. 
        ''' </summary>
        ''' <param name="sender">An object representing the sender of this event.</param>
        ''' <param name="e">An argument representing the sender's arguments in this particular event.</param>
        Private Sub AsyncTimer_Elapsed(sender As Object, e As ElapsedEventArgs)

            If TypeOf sender Is Timer Then

                ' The timer's own interval identifies its task group: 90,000 ms gives 90 seconds
                ' and the key Timer90.
                Dim objTimer As Timer = DirectCast(sender, Timer)
                Dim intInterval As Integer = CInt(objTimer.Interval / 1000)
                Dim sTimerInternalKey = String.Format("Timer{0}", intInterval)
                ' First we remove the handler: if it is taking longer for the timer event to execute 
                ' completely we skip the next calls (we wait until the current execution is completed)
                If Me.HasHandler(sTimerInternalKey) Then

                    RemoveHandler objTimer.Elapsed, AddressOf AsyncTimer_Elapsed
                    Me.HasHandler(sTimerInternalKey) = False
                End If
                Dim lngCurrentUnixTimeStamp As Long = TimeUtils.FromDateTimeToUTCUnixTimeStamp(Date.Now)
                Dim tplOutCome As Tuple(Of Integer, Integer) = Nothing

                Try
                    ' Milliseconds times 10,000 gives ticks, the unit of the Interval column:
                    ' 90,000 ms becomes 900,000,000, matching a task created with a 90-second
                    ' span. Rows match only on that exact tick count.
                    Dim lngInterval As Long = CLng(objTimer.Interval * 10000)
                    Dim tsInterval As New TimeSpan(lngInterval)
                    Dim rowColTasks As EnumerableRowCollection(Of DataRow) = Nothing

                    ' The 60-second timer also serves date-triggered tasks, so its query adds
                    ' every SpecifiedDateTime row in scope. proExecuteTasks then holds each one
                    ' back until its NextTriggerUnixTimeStamp is reached.
                    If intInterval = 60 Then
                        ' Special handling for an interval of 60 seconds
                        rowColTasks = From rowTask In Me.TableTask
                                        Where rowTask.RowState <> DataRowState.Deleted AndAlso
                                                (DirectCast(rowTask("Scope"), enTaskScope).HasFlag(Me.CurrentScope) Or
                                                    DirectCast(rowTask("Scope"), enTaskScope).HasFlag(enTaskScope.Global)) AndAlso
                                                ((rowTask("Interval") = lngInterval And
                                                   DirectCast(rowTask("FirstTrigger"), enTaskFirstTrigger).HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval)) Or
                                                 DirectCast(rowTask("FirstTrigger"), enTaskFirstTrigger).HasFlag(enTaskFirstTrigger.SpecifiedDateTime)) _
                                        Select rowTask
                    Else
                        ' Standard handling or all time interval values
                        rowColTasks = From rowTask In Me.TableTask
                                        Where rowTask.RowState <> DataRowState.Deleted AndAlso
                                                (DirectCast(rowTask("Scope"), enTaskScope).HasFlag(Me.CurrentScope) Or
                                                 DirectCast(rowTask("Scope"), enTaskScope).HasFlag(enTaskScope.Global)) AndAlso
                                                (rowTask("Interval") = lngInterval And
                                                 DirectCast(rowTask("FirstTrigger"), enTaskFirstTrigger).HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval)) _
                                        Select rowTask
                    End If
                    tplOutCome = proExecuteTasks(rowColTasks, lngCurrentUnixTimeStamp)

                Catch objException As Exception

                    App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
                End Try
                '
                ' When no task uses this timer anymore, the timer is removed and disposed
                '
                If tplOutCome IsNot Nothing AndAlso _
                    tplOutCome.Item2 = 0 Then

                    ' When the query matched no row at all (Item2 = 0), no task uses this timer
                    ' any more, so its dictionary entry is removed and it is disabled and
                    ' disposed. Its HasHandler key was already cleared above, so a later task with
                    ' the same interval gets a fresh timer from InternalTimer with Elapsed
                    ' attached again. Rows skipped as not yet due still count and keep the timer
                    ' alive.
                    Try
                        If dicInternalTimers IsNot Nothing AndAlso _
                            dicInternalTimers.Count > 0 Then

                            ' Creating a list of internal timer references to remove it from dicInternalTimers,
                            ' so we won't use this instance again once it is disposed
                            Dim lisTimerCanBeDisposed As New List(Of Integer)(1)

                            ' Keys are collected first, because removing from a Dictionary during
                            ' its For Each would throw.
                            For Each kvpTimer As KeyValuePair(Of Integer, Timer) In dicInternalTimers

                                If kvpTimer.Value Is objTimer Then

                                    lisTimerCanBeDisposed.Add(kvpTimer.Key)
                                End If
                            Next
                            ' Removing current timer
                            If lisTimerCanBeDisposed.Count > 0 Then

                                For Each intTimerKey As Integer In lisTimerCanBeDisposed

                                    dicInternalTimers.Remove(intTimerKey)
                                Next
                            End If
                        End If

                        objTimer.Enabled = False
                        objTimer.Dispose()
                        objTimer = Nothing

                        App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                        enGlobalLoggerSeverity.DBGInfo, _
                                                                        "Disposed timer with {0} seconds interval", _
                                                                        intInterval)
                    Catch objException As Exception

                        App.BaseApp.Current.GlobalLogger.Append(TABLE_NAME, objException)
                    End Try
                Else

                    ' Reattaching here also covers a failed query, where tplOutCome stays Nothing,
                    ' so an exception does not stop the timer's task group.
                    If Not Me.HasHandler(sTimerInternalKey) Then

                        AddHandler objTimer.Elapsed, AddressOf AsyncTimer_Elapsed
                        Me.HasHandler(sTimerInternalKey) = True
                    End If
                End If
            End If
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Releases the application event subscriptions and every shared timer the first time
            ' it runs. Exceptions during cleanup are swallowed, and disposedValue is set even when
            ' disposing is False.
            If Not Me.disposedValue Then
                If disposing Then
                    Try
                        ' The timers and the application event handlers are released here, and
                        ' exceptions are swallowed.
                        If Me.HasHandler("ApplicationExit") Then

                            RemoveHandler Application.ApplicationExit, AddressOf Application_ApplicationExit
                            Me.HasHandler("ApplicationExit") = False
                        End If
                        If Me.HasHandler("Idle") Then

                            ' Application.Idle is detached on the UI thread, matching where
                            ' proExecuteTasks attached it.
                            Dim objDelegateProc As New EventHandler(Sub(sender As Object, e As EventArgs)
                                                                        RemoveHandler Application.Idle, AddressOf Application_Idle
                                                                        Me.HasHandler("Idle") = False
                                                                    End Sub)

                            If clThreadSafeCalls.InvokeRequired Then

                                clThreadSafeCalls.Invoke(objDelegateProc, Me, Nothing)
                            Else

                                objDelegateProc.Invoke(Me, Nothing)
                            End If
                        End If
                        If dicInternalTimers IsNot Nothing AndAlso dicInternalTimers.Count > 0 Then

                            For Each kvpTimer As KeyValuePair(Of Integer, Timer) In dicInternalTimers
                                Dim objInternalTimer As Timer = kvpTimer.Value

                                If objInternalTimer IsNot Nothing Then

                                    objInternalTimer.Enabled = False
                                    objInternalTimer.Dispose()
                                    objInternalTimer = Nothing

                                    App.BaseApp.Current.GlobalLogger.AppendFormatLine(TABLE_NAME, _
                                                                    enGlobalLoggerSeverity.DBGInfo, _
                                                                    "Disposed timer with {0} seconds interval", _
                                                                    kvpTimer.Key)
                                End If
                            Next

                            ' Clearing and releasing the dictionary means a later InternalTimer
                            ' call would build a new one.
                            dicInternalTimers.Clear()
                            dicInternalTimers = Nothing
                        End If

                    Catch objException As Exception

                    End Try
                End If
            End If
            Me.disposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
        End Sub
#End Region

        ''' <summary>The program's one scheduler (see clTaskScheduler(Of T)); throws until Current(Type) has created it.</summary>
        Public Shared ReadOnly Property Current As clTaskScheduler
            Get
                Return clTaskScheduler(Of clTaskScheduler).Current
            End Get
        End Property

        ''' <summary>Creates the program's one scheduler of type t on first use and returns it.</summary>
        Public Shared ReadOnly Property Current(ByVal t As Type) As clTaskScheduler
            Get
                Return clTaskScheduler(Of clTaskScheduler).Current(t)
            End Get
        End Property

        Public Sub New()
            ' Uses the application-wide localisation from App.BaseApp.
            Me.New(App.BaseApp.Localisation)
        End Sub

        ''' <summary>
        ''' Creates a scheduler for the given localisation and subscribes the task targets found in the
        ''' application directory.
        ''' </summary>
        Public Sub New(ByVal sLocalizationNEW As String)
            MyBase.New()
            ' The localisation is set before the directory scan, because proAddTaskTargetTypes
            ' filters attributes by it. Both dictionaries start as Nothing, so discovery registers
            ' types only, not instances.
            sLocalisation = sLocalizationNEW
            dicTaskTargetInstances = Nothing
            dicTasks = Nothing
            ' Every construction loads each DLL in the application directory and scans all of its
            ' types.
            proAddTaskTargetTypes(My.Application.Info.DirectoryPath)
        End Sub


    End Class

End Namespace
