Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events

''' <summary>
''' The command that a data object runs: its name tells the operation (Fill, FillIndex, CloneX, PerfDeleteX ...),
''' KeyValue the record(s), ChildTables the tables involved (the first one is the table of the data object that
''' receives it). The data object and its companions give the result back in ReturnValue, CommandState,
''' LastException and Progress.
''' </summary>
Public Class DataObjectCommand
    Inherits System.ComponentModel.Component

#Region " Private "

    Private sName As String
    Private objKeyValue As Object
    Private lisChildTables As List(Of String)
    Private byKeyType As enKeyType = enKeyType.Unknown
    Private objReturnValue As Object
    Private boCanceled As Boolean
    Private iCommandState As enDataObjectCommandState = enDataObjectCommandState.Ready
    Private cParentCommand As DataObjectCommand
    Private cProgress As DataObjectCommandProgress
    Private exLastException As Exception
    ' load parameters of each table, by table name (lower case)
    Private dicLoadParameters As Dictionary(Of String, DataAdapterLoadParameters)
    Private sOwnTable As String

#End Region

#Region " Properties "

    Public Property Name As String
        Get
            Return sName
        End Get
        Set(value As String)
            sName = value
        End Set
    End Property

    ''' <summary>
    ''' A Guid, a list of Guids separated by ";" or any other key the data object understands.
    ''' </summary>
    Public Property KeyValue As Object
        Get
            Return objKeyValue
        End Get
        Set(value As Object)
            objKeyValue = value
        End Set
    End Property

    Public ReadOnly Property ChildTables As List(Of String)
        Get
            Return lisChildTables
        End Get
    End Property

    Public Property KeyType As enKeyType
        Get
            Return byKeyType
        End Get
        Set(value As enKeyType)
            byKeyType = value
        End Set
    End Property

    Public Property ReturnValue As Object
        Get
            Return objReturnValue
        End Get
        Set(value As Object)
            objReturnValue = value
        End Set
    End Property

    Public Overridable Property Canceled As Boolean
        Get
            Return boCanceled
        End Get
        Set(value As Boolean)
            boCanceled = value
        End Set
    End Property

    Public Property CommandState As enDataObjectCommandState
        Get
            Return iCommandState
        End Get
        Set(value As enDataObjectCommandState)
            If value <> iCommandState Then
                iCommandState = value
                RaiseEvent CommandStateChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The command this one was copied from (GetCopy, GetEmptyCopy), Nothing for a command made by New.
    ''' </summary>
    Public Property ParentCommand As DataObjectCommand
        Get
            Return cParentCommand
        End Get
        Set(value As DataObjectCommand)
            cParentCommand = value
        End Set
    End Property

    Public ReadOnly Property Progress As DataObjectCommandProgress
        Get
            Return cProgress
        End Get
    End Property

    ''' <summary>
    ''' Setting an exception raises ExceptionThrown.
    ''' </summary>
    Public Property LastException As Exception
        Get
            Return exLastException
        End Get
        Set(value As Exception)
            exLastException = value
            If value IsNot Nothing AndAlso Events("ExceptionThrown") IsNot Nothing Then
                RaiseEvent ExceptionThrown(Me, New ExceptionThrownEventArgs(exLastException))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The load parameters of a table, made on first use. With no table, or an empty one, the parameters of the
    ''' first child table: the table of the data object that runs the command.
    ''' </summary>
    Public ReadOnly Property LoadParameters(Optional sTable As String = "") As DataAdapterLoadParameters
        Get
            If String.IsNullOrEmpty(sTable) Then
                sTable = If(lisChildTables.Count > 0, lisChildTables(0), String.Empty)
            End If
            Dim sKey As String = sTable.ToLowerInvariant
            Dim cReturn As DataAdapterLoadParameters = Nothing

            If Not dicLoadParameters.TryGetValue(sKey, cReturn) Then
                cReturn = New DataAdapterLoadParameters
                dicLoadParameters.Add(sKey, cReturn)
            End If
            Return cReturn
        End Get
    End Property

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised when CommandState takes a new value.
    ''' </summary>
    Public Event CommandStateChanged As EventHandler(Of EventArgs)

    Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
        AddHandler(value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            Events.AddHandler("ExceptionThrown", value)
        End AddHandler
        RemoveHandler(value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            Events.RemoveHandler("ExceptionThrown", value)
        End RemoveHandler
        RaiseEvent(sender As DataObjectCommand, e As ExceptionThrownEventArgs)
            Dim handler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " Copies "

    ''' <summary>
    ''' A new command of the same kind with the default settings, whose ParentCommand is this one.
    ''' </summary>
    Public Overridable Function GetEmptyCopy(sNewName As String) As DataObjectCommand
        Return New DataObjectCommand(sNewName) With {.ParentCommand = Me}
    End Function

    ''' <summary>
    ''' A copy with the same key, tables and load parameters.
    ''' </summary>
    Public Overloads Function GetCopy(sNewName As String) As DataObjectCommand
        Return Me.GetCopy(sNewName, String.Empty, Me.KeyValue)
    End Function

    ''' <summary>
    ''' A copy for another key that reports on the given progress (usually the progress of this command).
    ''' </summary>
    Public Overloads Function GetCopy(sNewName As String, cProgressNew As DataObjectCommandProgress, objNewKeyValue As Object) As DataObjectCommand
        Dim cReturn As DataObjectCommand = Me.GetCopy(sNewName, String.Empty, objNewKeyValue)

        If cReturn IsNot Nothing AndAlso cProgressNew IsNot Nothing Then
            cReturn.cProgress = cProgressNew
        End If
        Return cReturn
    End Function

    ''' <summary>
    ''' A copy for a child data object: sFirstTable (when given) becomes the first child table, the other tables
    ''' follow, the load parameters of every table and the ExceptionThrown handlers go along (an exception of the
    ''' copy reaches who listens to this command).
    ''' </summary>
    Public Overridable Overloads Function GetCopy(sNewName As String, sFirstTable As String, objNewKeyValue As Object) As DataObjectCommand
        Dim cReturn As DataObjectCommand = Me.GetEmptyCopy(sNewName)

        cReturn.KeyValue = objNewKeyValue
        cReturn.KeyType = If(objNewKeyValue Is Me.KeyValue, Me.KeyType, enKeyType.Unknown)
        cReturn.ChildTables.Clear()
        If Not String.IsNullOrEmpty(sFirstTable) Then cReturn.ChildTables.Add(sFirstTable)
        cReturn.sOwnTable = sFirstTable
        ' The table of the data object that makes the copy (a copy's own first table) is left out: the child does
        ' not save again the parent that is saving it (docFTVRScheda and relVRSchedaPericolo called each other).
        For Each sTable As String In Me.ChildTables
            If sTable <> Me.sOwnTable AndAlso Not cReturn.ChildTables.Contains(sTable) Then cReturn.ChildTables.Add(sTable)
        Next
        For Each kv As KeyValuePair(Of String, DataAdapterLoadParameters) In Me.dicLoadParameters
            cReturn.dicLoadParameters(kv.Key) = kv.Value
        Next
        cReturn.AddEventHandlerFromCommand(Me, "ExceptionThrown")

        Return cReturn
    End Function

    ''' <summary>
    ''' Adds to this command the handlers that cSource holds for the event sEventName.
    ''' </summary>
    Public Sub AddEventHandlerFromCommand(cSource As DataObjectCommand, sEventName As String)
        If cSource IsNot Nothing AndAlso cSource IsNot Me Then
            Dim handler As [Delegate] = cSource.Events(sEventName)

            If handler IsNot Nothing Then
                Me.Events.AddHandler(sEventName, handler)
            End If
        End If
    End Sub

#End Region

#Region " Constructors "

    Public Sub New(sNameNEW As String)
        Me.New(sNameNEW, Nothing)
    End Sub

    Public Sub New(sNameNEW As String, objKeyValueNEW As Object, ParamArray sChildTablesNEW() As String)
        sName = sNameNEW
        objKeyValue = objKeyValueNEW
        lisChildTables = New List(Of String)
        If sChildTablesNEW IsNot Nothing Then lisChildTables.AddRange(sChildTablesNEW)
        dicLoadParameters = New Dictionary(Of String, DataAdapterLoadParameters)
        cProgress = New DataObjectCommandProgress With {.Parent = Me}
    End Sub

#End Region

End Class
