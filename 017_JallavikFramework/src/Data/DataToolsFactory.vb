' Maps the ADO.NET abstract base classes (DbConnection, DbCommand and the rest) to concrete
' provider types for one DBMS and creates instances of them by reflection. Current keeps one
' shared factory per DBMS value and calls Init on it each time. Init either scans a provider
' assembly loaded from the application directory for subclasses of those base classes, or, for
' SQLClient and higher values, fills the table with System.Data.SqlClient types. Activate then
' looks up the requested base type and constructs the mapped type. Init, Activate and Convert
' catch failures, store them in LastException, log them, and return False or Nothing instead of
' throwing.
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.Data
    ''' <summary>
    ''' Provides ADO.NET generic factory functions
    ''' </summary>
    Public Class DataToolsFactory

        'public constants'

        ''' <summary>
        ''' Identifies the DataToolsFactory as a logging Area 
        ''' </summary>
        ''' <remarks></remarks>
        Public Const AREA As String = "DataToolsFactory"

        ''' <summary>
        ''' Holds the ExceptionThrown handlers under the string key "ExceptionThrown"; the
        ''' LastException setter checks this key before raising the event.
        ''' </summary>
        Protected ReadOnly Events As System.ComponentModel.EventHandlerList = New System.ComponentModel.EventHandlerList()

        'private fields'
        ''' <summary>
        ''' Associates providers to DBMS
        ''' </summary>
        Private dicLibraries As System.Collections.Generic.Dictionary(Of enDBMSTypes, String) =
            New System.Collections.Generic.Dictionary(Of enDBMSTypes, String) From {
                {enDBMSTypes.SQLite, "System.Data.SQLite.dll"},
                {enDBMSTypes.SQLServerCE, "System.Data.SqlServerCe.dll"}
            }

        ''' <summary>
        ''' Defines the types to be used by the factory
        ''' </summary>
        Private dicTypes As System.Collections.Generic.Dictionary(Of System.Type, System.Type) = Nothing

        ''' <summary>
        ''' Shared by every caller of Current and created lazily, so it stays Nothing until the
        ''' first access.
        ''' </summary>
        Private Shared dicCurrent As Generic.Dictionary(Of enDBMSTypes, DataToolsFactory)
        ''' <summary>
        ''' Obtains a clDataToolsFactory instance for the current DBMS type
        ''' </summary>
        ''' <param name="iDBMSType">The DBMS for witch the instance should be selected for</param>
        Public Shared ReadOnly Property Current(ByVal iDBMSType As enDBMSTypes) As DataToolsFactory
            Get
                Dim ret As DataToolsFactory = Nothing
                ' The first access creates the dictionary together with its first entry; later
                ' accesses add a new factory only for DBMS values not yet present.
                If dicCurrent Is Nothing Then
                    ret = New DataToolsFactory()
                    dicCurrent = New Generic.Dictionary(Of enDBMSTypes, DataToolsFactory) From {
                        {iDBMSType, ret}
                    }
                ElseIf Not dicCurrent.TryGetValue(iDBMSType, ret) Then
                    ret = New DataToolsFactory()
                    dicCurrent.Add(iDBMSType, ret)
                End If
                ' Init runs on every access; for a factory already set to this DBMS it returns
                ' True without reloading. If Init fails, the same instance is still returned with
                ' CurrentDBMSType reset to None, so its Activate yields Nothing.
                If Not ret Is Nothing Then
                    ret.Init(iDBMSType)
                End If
                Return ret
            End Get
        End Property

        ''' <summary>
        ''' Set only inside Catch blocks through LastException, so it keeps the most recent failure
        ''' even after later calls succeed.
        ''' </summary>
        Private exLastException As Exception = Nothing
        ''' <summary>
        ''' Obtains the last exception catched
        ''' </summary>
        Public Overridable Property LastException() As Exception
            Get
                Return exLastException
            End Get
            Protected Set(value As Exception)
                exLastException = value
                ' The event fires only when a non-Nothing exception is stored and at least one
                ' handler is registered; assigning Nothing just clears the value.
                If Not (value Is Nothing) AndAlso Not (Events("ExceptionThrown") Is Nothing) Then
                    RaiseEvent ExceptionThrown(Me, New ExceptionThrownEventArgs(exLastException))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starting at None means the first Init for any real DBMS never takes the already-current
        ''' shortcut.
        ''' </summary>
        Private iCurrentDBMSType As enDBMSTypes = enDBMSTypes.None
        ''' <summary>
        ''' Obtains the current DBMS
        ''' </summary>
        Public Overridable Property CurrentDBMSType() As enDBMSTypes
            Get
                Return iCurrentDBMSType
            End Get
            Protected Set(value As enDBMSTypes)
                iCurrentDBMSType = value
            End Set
        End Property

        ''' <summary>
        ''' Initializes the data factory for a given DBMS
        ''' </summary>
        ''' <param name="iDBMSType">The dbms to use</param>
        ''' <returns>A boolean value that indicates if the factory was initialized correctly</returns>
        Public Overridable Function Init(ByVal iDBMSType As enDBMSTypes) As Boolean
            Dim boRet As Boolean = False
            Try
                ' None and any value ordered below it leave boRet False, so the Finally block sets
                ' CurrentDBMSType to None.
                If iDBMSType > enDBMSTypes.None Then
                    ' Re-initializing with the current DBMS returns True and keeps the existing
                    ' dicTypes without touching any assembly.
                    If iDBMSType <> CurrentDBMSType Then
                        ' Values ordered below SQLClient are loaded from a provider file;
                        ' SQLClient and above use the built-in SqlClient types.
                        If iDBMSType < enDBMSTypes.SQLClient Then
                            Dim sDirectory As String = My.Application.Info.DirectoryPath
                            Dim sLibFileName As String = String.Empty
                            ' The file name comes from dicLibraries when mapped, e.g. SQLite gives
                            ' "System.Data.SQLite.dll"; otherwise it is the enum name plus ".dll".
                            If Not dicLibraries.TryGetValue(iDBMSType, sLibFileName) Then
                                sLibFileName = iDBMSType.ToString() & ".dll"
                            End If
                            Dim sLibFilePath As String = IO.Path.Combine(sDirectory, sLibFileName)
                            ' LoadFile needs an absolute path, which Combine with the application
                            ' directory supplies; a missing or invalid file throws into the Catch
                            ' block.
                            Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFile(sLibFilePath)
                            ' The table starts with the eleven base types all mapped to Nothing;
                            ' the loop below fills in what the assembly provides.
                            dicTypes = proGetDefaultTypes(iDBMSType)
                            App.BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.DBGInfo, "Loading data assembly {0} for DBMS type {1} (architecture: {2})", {sLibFilePath, iDBMSType.ToString(), asm.GetName().ProcessorArchitecture.ToString()})
                            For Each t As Type In asm.GetTypes()
                                ' Only direct subclasses match because the test uses BaseType. If
                                ' several types share a base, the last one enumerated wins, and a
                                ' base with no match stays Nothing, so Activate returns Nothing
                                ' for it.
                                If (Not t Is Nothing) AndAlso (Not t.BaseType Is Nothing) AndAlso dicTypes.ContainsKey(t.BaseType) Then
                                    App.BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.DBGInfo, "Found type {0} inherited from {1}", {t.ToString(), t.BaseType.ToString()})
                                    dicTypes(t.BaseType) = t
                                End If
                            Next
                            boRet = True
                        Else
                            dicTypes = proGetDefaultTypes(iDBMSType)
                            boRet = True
                        End If
                    Else
                        boRet = True
                    End If
                End If
            Catch ex As Exception
                boRet = False
                ' Setting the property may raise ExceptionThrown before the exception is logged.
                LastException = ex
                Call App.BaseApp.Current.GlobalLogger.Append(AREA, ex)
            Finally
                ' The only place CurrentDBMSType changes: success records the requested DBMS, and
                ' failure resets it to None even if another DBMS was active before.
                If boRet Then
                    CurrentDBMSType = iDBMSType
                Else
                    CurrentDBMSType = enDBMSTypes.None
                End If
            End Try
            Return boRet
        End Function

        ''' <summary>
        ''' Initializes new type registered with the data factory
        ''' </summary>
        ''' <param name="args">The parameters to be used as constructor arguments</param>
        ''' <returns>The instance created</returns>
        Public Overridable Function Activate(Of T)(ByVal ParamArray args() As Object) As T
            Dim tRet As T = Nothing
            Try
                ' Returns Nothing until Init has succeeded for some DBMS.
                If (Not dicTypes Is Nothing) AndAlso (CurrentDBMSType > enDBMSTypes.None) Then
                    Dim tRequested As System.Type = GetType(T)
                    Dim tTarget As System.Type = Nothing
                    ' T must be exactly one of the base-class keys, e.g. Activate(Of
                    ' DbConnection); asking for SqlConnection itself finds no key and returns
                    ' Nothing.
                    If dicTypes.TryGetValue(tRequested, tTarget) Then
                        ' With arguments, CreateInstance picks a public constructor that matches
                        ' them, e.g. (connectionString) for a connection or (commandText,
                        ' connection) for a command. With none, the True flag also allows a
                        ' non-public parameterless constructor.
                        If (Not args Is Nothing) AndAlso (args.Length > 0) Then
                            If Not tTarget Is Nothing Then
                                tRet = CType(Activator.CreateInstance(tTarget, args), T)
                            End If
                        Else
                            If Not tTarget Is Nothing Then
                                tRet = CType(Activator.CreateInstance(tTarget, True), T)
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Constructor failures land here, so the caller only sees Nothing and must check
                ' LastException or the log.
                tRet = Nothing
                LastException = ex
                Call App.BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try
            Return tRet
        End Function

        ''' <summary>
        ''' Copies a database into another. Destination database must be of the 
        ''' same type of original
        ''' </summary>
        ''' <param name="sOriginalConnectionString">Original connection string</param>
        ''' <param name="iDestinationDBMSType">The destination database management system type</param>
        ''' <param name="sDestinationConnectionString">Destination connection string</param>
        ''' <returns>A boolean value that indicates the success or failure of the operation</returns>
        ''' <remarks>Based on this article.
        ''' Original article with requirements and algorithm at https://social.msdn.microsoft.com/Forums/sqlserver/en-US/795b5051-b620-46a9-9924-187bc8117f3d/how-to-copy-sql-server-ce-database-using-c?forum=sqlce</remarks>
        Public Overridable Function Convert(ByVal sOriginalConnectionString As String, ByVal iDestinationDBMSType As enDBMSTypes, ByVal sDestinationConnectionString As String) As Boolean
            Dim boRet As Boolean = False
            Try
                ' Only a SQL Server CE to SQL Server CE copy is handled; any other pair returns
                ' False without recording an exception.
                If CurrentDBMSType = enDBMSTypes.SQLServerCE AndAlso iDestinationDBMSType = enDBMSTypes.SQLServerCE Then
                    Dim sDirectory As String = My.Application.Info.DirectoryPath
                    Dim sLibFileName As String = String.Empty
                    If Not dicLibraries.TryGetValue(CurrentDBMSType, sLibFileName) Then
                        sLibFileName = CurrentDBMSType.ToString() & ".dll"
                    End If
                    Dim sLibFilePath As String = IO.Path.Combine(sDirectory, sLibFileName)
                    ' The provider file is resolved by the same rules as in Init, so the factory
                    ' must be initialized for SQLServerCE first.
                    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFile(sLibFilePath)
                    Dim t As Type = asm.GetType("System.Data.SqlServerCe.SqlCeEngine")
                    ' The engine is built around the source connection string.
                    Dim o As Object = Activator.CreateInstance(t, New Object() {sOriginalConnectionString})
                    If Not o Is Nothing Then
                        Try
                            ' Upgrade(String) is called with the destination connection string to
                            ' write the copy. The inner Finally disposes the engine whether or not
                            ' Upgrade throws, and any error still reaches the outer Catch.
                            Dim mi As Reflection.MethodInfo = t.GetMethod("Upgrade", New System.Type() {GetType(String)})
                            mi.Invoke(o, New Object() {sDestinationConnectionString})
                            boRet = True
                        Finally
                            Dim d As IDisposable = TryCast(o, IDisposable)
                            If Not d Is Nothing Then d.Dispose()
                        End Try
                    End If
                End If
            Catch ex As Exception
                boRet = False
                LastException = ex
                Call App.BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try
            Return boRet
        End Function

        ''' <summary>
        ''' Obtains a new instance of a dictionary mapping the interfaces to the 
        ''' default implementation types for a given DBMS 
        ''' </summary>
        ''' <param name="iDBMSType">The target DBMS type</param>
        ''' <returns>The new dictionary</returns>
        Protected Overridable Function proGetDefaultTypes(ByVal iDBMSType As enDBMSTypes) As System.Collections.Generic.Dictionary(Of System.Type, System.Type)
            Dim ret As System.Collections.Generic.Dictionary(Of System.Type, System.Type) = Nothing
            ' None yields Nothing; Init never reaches this with None because it filters that value
            ' first.
            If iDBMSType = enDBMSTypes.None Then
                ret = Nothing
            ElseIf iDBMSType < enDBMSTypes.SQLClient Then
                ' The keys are the eleven System.Data.Common base classes, and the Nothing values
                ' are placeholders that Init replaces with types from the loaded assembly.
                ret = New System.Collections.Generic.Dictionary(Of System.Type, System.Type) From {
                        {GetType(Common.DbCommand), Nothing},
                        {GetType(Common.DbCommandBuilder), Nothing},
                        {GetType(Common.DbConnection), Nothing},
                        {GetType(Common.DbConnectionStringBuilder), Nothing},
                        {GetType(Common.DbDataAdapter), Nothing},
                        {GetType(Common.DbDataReader), Nothing},
                        {GetType(Common.DbException), Nothing},
                        {GetType(Common.DbProviderFactory), Nothing},
                        {GetType(Common.DbParameter), Nothing},
                        {GetType(Common.DbParameterCollection), Nothing},
                        {GetType(Common.DbTransaction), Nothing}
                    }
            Else
                ' A fixed mapping to System.Data.SqlClient, so no provider file is loaded for
                ' these DBMS values.
                ret = New System.Collections.Generic.Dictionary(Of System.Type, System.Type) From {
                    {GetType(Common.DbCommand), GetType(SqlClient.SqlCommand)},
                    {GetType(Common.DbCommandBuilder), GetType(SqlClient.SqlCommandBuilder)},
                    {GetType(Common.DbConnection), GetType(SqlClient.SqlConnection)},
                    {GetType(Common.DbConnectionStringBuilder), GetType(SqlClient.SqlConnectionStringBuilder)},
                    {GetType(Common.DbDataAdapter), GetType(SqlClient.SqlDataAdapter)},
                    {GetType(Common.DbDataReader), GetType(SqlClient.SqlDataReader)},
                    {GetType(Common.DbException), GetType(SqlClient.SqlException)},
                    {GetType(Common.DbProviderFactory), GetType(SqlClient.SqlClientFactory)},
                    {GetType(Common.DbParameter), GetType(SqlClient.SqlParameter)},
                    {GetType(Common.DbParameterCollection), GetType(SqlClient.SqlParameterCollection)},
                    {GetType(Common.DbTransaction), GetType(SqlClient.SqlTransaction)}
                }
            End If
            Return ret
        End Function

        ''' <summary>
        ''' Obtains a new instance of a dictionary mapping the interfaces to the 
        ''' default implementation types for the current DBMS 
        ''' </summary>
        ''' <returns>The new dictionary</returns>
        Protected Overridable Function proGetDefaultTypes() As System.Collections.Generic.Dictionary(Of System.Type, System.Type)
            ' Uses whatever CurrentDBMSType holds, so after a failed Init it returns Nothing.
            Return proGetDefaultTypes(CurrentDBMSType)
        End Function

        ''' <summary>
        ''' Event fired when an exception is cautht by a method
        ''' </summary>
        Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
            AddHandler(value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                ' Adds the new handler by combining it with any delegate already stored under the
                ' key.
                Dim handler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                If handler Is Nothing Then
                    Events.AddHandler("ExceptionThrown", value)
                Else
                    Events("ExceptionThrown") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                Dim handler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                If handler Is Nothing Then
                    Events.RemoveHandler("ExceptionThrown", value)
                Else
                    Events("ExceptionThrown") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As ExceptionThrownEventArgs)
                ' Handlers run synchronously on the caller's thread; an exception thrown by a
                ' handler leaves the Catch block of the method that set LastException and reaches
                ' its caller.
                Dim handler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                If Not handler Is Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Initializes a new instance of clDataToolsFactory
        ''' </summary>
        Public Sub New()

        End Sub

    End Class
End Namespace
