' Keeps keyed BackgroundWorker jobs for a clNavajoFakeWebServer parent. AddTask wires a new
' worker's handlers and stores it through the Task setter, which cancels or disposes any worker
' already under that key. This code never starts the returned worker. When the worker completes,
' it removes itself from the set if it is still the one under its key. Progress can be routed by
' index to the parent's OnRefreshingNodeInnerHTML.
Imports System.ComponentModel

Namespace Navajo
    Public Class clNavajoBackgroundTasks
        Implements IDisposable

#Region "Proprietà"

        Private cParent As clNavajoFakeWebServer
        Public Property [Parent] As clNavajoFakeWebServer
            Get
                Return Me.cParent
            End Get
            Protected Set(value As clNavajoFakeWebServer)
                Me.cParent = value
            End Set
        End Property

        ''' <summary>
        ''' Created lazily by the first non-Nothing assignment through the Task setter.
        ''' </summary>
        Private dicTasks As Dictionary(Of String, BackgroundWorker)
        ''' <summary>
        ''' Reading returns Nothing if the dictionary is missing or empty, or lacks the key. Writing
        ''' first drops any held entry: a busy cancellable worker is only asked to cancel, while any
        ''' other worker is disposed. The setter then adds the new value, so assigning Nothing just
        ''' removes the key.
        ''' </summary>
        Default Public Property Task(sKey As String) As BackgroundWorker
            Get
                Dim val As BackgroundWorker = Nothing
                If (Me.dicTasks IsNot Nothing AndAlso Me.dicTasks.Count > 0) AndAlso Not (Me.dicTasks.TryGetValue(sKey, val)) Then
                    val = Nothing
                End If
                Return val
            End Get
            Protected Set(value As BackgroundWorker)
                If Me.dicTasks Is Nothing AndAlso value IsNot Nothing Then
                    Me.dicTasks = New Dictionary(Of String, BackgroundWorker) From {{sKey, value}}
                Else
                    If Me.dicTasks.ContainsKey(sKey) Then
                        Dim currItem As BackgroundWorker = Me.dicTasks.Item(sKey)
                        If currItem IsNot Nothing Then
                            If (currItem.IsBusy AndAlso currItem.WorkerSupportsCancellation) Then
                                currItem.CancelAsync()
                            Else
                                currItem.Dispose()
                                currItem = Nothing
                            End If
                        End If
                        Me.dicTasks.Remove(sKey)
                    End If
                    If value IsNot Nothing Then Me.dicTasks.Add(sKey, value)
                End If
            End Set
        End Property

#End Region

        Public Function AddTask(sKey As String, deleDoWork As DoWorkEventHandler) As BackgroundWorker
            Return AddTask(sKey, deleDoWork, Nothing, Nothing)
        End Function

        ''' <summary>
        ''' Each progress report indexes sIDs. With sIDs {menu, news}, ReportProgress(1,
        ''' "&lt;b&gt;ok&lt;/b&gt;") refreshes node news with that text. A Nothing state sends
        ''' String.Empty, and a percentage below 0 or at least sIDs.Length is ignored.
        ''' </summary>
        Public Function AddTask(sKey As String, deleDoWork As DoWorkEventHandler, sIDs() As String) As BackgroundWorker
            Return If(sIDs IsNot Nothing AndAlso sIDs.Length > 0,
                    AddTask(sKey,
                            deleDoWork,
                            Sub(sender As Object, e As ProgressChangedEventArgs)
                                If (e.ProgressPercentage >= 0 AndAlso e.ProgressPercentage < sIDs.Length) Then
                                    Parent.OnRefreshingNodeInnerHTML(sIDs(e.ProgressPercentage), If(e.UserState Is Nothing, String.Empty, e.UserState.ToString()))
                                End If
                            End Sub,
                            Nothing),
                    AddTask(sKey, deleDoWork, Nothing, Nothing))
        End Function

        Public Function AddTask(sKey As String, deleDoWork As DoWorkEventHandler, deleProgress As ProgressChangedEventHandler) As BackgroundWorker
            Return AddTask(sKey, deleDoWork, deleProgress, Nothing)
        End Function

        Public Function AddTask(sKey As String, deleDoWork As DoWorkEventHandler, deleProgress As ProgressChangedEventHandler, deleCompleted As RunWorkerCompletedEventHandler) As BackgroundWorker
            Dim bgwNEW As BackgroundWorker = New BackgroundWorker
            Try
                ' Clears the entry only if it still holds this worker, so a newer worker under the
                ' same key survives.
                Dim handlerNEW As RunWorkerCompletedEventHandler = Sub(sender As Object, e As RunWorkerCompletedEventArgs)
                                                                       If Me.Task(sKey) Is sender Then Me.Task(sKey) = Nothing
                                                                   End Sub
                AddHandler bgwNEW.DoWork, deleDoWork
                If (deleProgress IsNot Nothing) Then
                    AddHandler bgwNEW.ProgressChanged, deleProgress
                    bgwNEW.WorkerReportsProgress = True
                Else
                    bgwNEW.WorkerReportsProgress = False
                End If
                ' Delegate.Combine runs the caller's handler first, while the worker is still
                ' registered.
                If (deleCompleted Is Nothing) Then deleCompleted = handlerNEW Else deleCompleted = CType([Delegate].Combine(deleCompleted, handlerNEW), RunWorkerCompletedEventHandler)
                AddHandler bgwNEW.RunWorkerCompleted, deleCompleted
                bgwNEW.WorkerSupportsCancellation = True
            Catch ex As Exception
                bgwNEW = Nothing
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' A built worker displaces whatever the key held. On an exception, the error is
                ' logged, nothing is registered and Nothing is returned.
                If (bgwNEW IsNot Nothing) Then Me.Task(sKey) = bgwNEW
            End Try
            Return bgwNEW
        End Function

#Region "Constructors"

        Protected Sub New()
            MyBase.New()
            Me.cParent = Nothing
        End Sub

        Friend Sub New(cParentNEW As clNavajoFakeWebServer)
            Me.New()
            Me.Parent = cParentNEW
        End Sub
#End Region

#Region "IDisposable Support"
        Private disposedValue As Boolean ' Per rilevare chiamate ridondanti

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            Try
                ' Busy workers are asked to cancel and idle ones are disposed. Exceptions are
                ' swallowed, and disposedValue is set anyway, so later calls do nothing.
                If Not Me.disposedValue AndAlso Me.dicTasks IsNot Nothing AndAlso Me.dicTasks.Count > 0 Then
                    For Each currItem As BackgroundWorker In Me.dicTasks.Values
                        If (currItem IsNot Nothing) Then
                            If (currItem.IsBusy AndAlso currItem.WorkerSupportsCancellation) Then
                                currItem.CancelAsync()
                            Else
                                currItem.Dispose()
                            End If
                        End If
                    Next
                    Me.dicTasks.Clear()
                End If
            Catch ex As Exception

            End Try
            Me.disposedValue = True
        End Sub

        ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(disposing As Boolean).
            Dispose(True)
        End Sub
#End Region

    End Class

End Namespace
