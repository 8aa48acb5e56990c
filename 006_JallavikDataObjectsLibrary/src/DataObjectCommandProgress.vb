''' <summary>
''' Tracks a command's progress on two tiers: a global item count turned into a 0-100
''' GlobalProgress, and nested bars held as rows of an in-memory Progress table keyed by Level. A
''' caller sets Level, then calls PushProgressBar to start a bar, UpdateProgressBar to advance it
''' and PopProgressBar to finish it. At Level 0 the same calls drive ItemCount and ItemCurrent
''' instead of a row. Row changes raise ProgressChanged directly, while global changes raise it
''' through the GlobalProgress setter only when the percentage moves. Failures inside the bar
''' methods are caught and stored in LastException, which forwards them to ExceptionThrown with
''' Parent as sender.
''' </summary>
Public Class DataObjectCommandProgress
    Inherits DataSet

#Region " Private Variables and Constants "
    Private byGlobalProgress As Byte = 0
    Private iItemCount As Integer = 0
    Private iItemCurrent As Integer = 0
    Private iRepeatCount As Integer = 1
    Private iRepeatCurrent As Integer = 1
    ''' <summary>
    ''' Selects which row of the Progress table the bar methods act on; 0 means the global counters
    ''' rather than a row.
    ''' </summary>
    Private iLevel As Integer = 0

    Private sGlobalMessage As String = String.Empty

    ' last captured exception
    Private exLastException As Exception = Nothing

    ' DataObjectCommand organizer
    Private cParent As DataObjectCommand = Nothing

#End Region

    ' ProgressTable property
    Public ReadOnly Property ProgressTable As DataTable
        Get
            ' The table is created on first access, so every member that goes through this
            ' property can assume it exists.
            If Not Tables.Contains("Progress") Then
                priInitProgressTable()
            End If
            Return Tables.Item("Progress")
        End Get
    End Property

    ' GlobalProgress property (the global command progress, 0-100)
    Public Property GlobalProgress As Byte
        Get
            Return byGlobalProgress
        End Get
        Set(value As Byte)
            ' A Byte is never below 0, so only the upper bound of 100 filters anything; setting
            ' the same value again raises no event.
            If (byGlobalProgress <> value) AndAlso (value >= 0 And value <= 100) Then
                byGlobalProgress = value
                OnProgressChanged()
            End If
        End Set
    End Property

    ' ItemCount property (the number of global items in the DataObjectCommand)
    Public Property ItemCount As Integer
        Get
            Return iItemCount
        End Get
        Set(value As Integer)
            iItemCount = value
            ' Setting either count recomputes GlobalProgress, which raises ProgressChanged only if
            ' the percentage changes.
            priCalcolaProgresso()
        End Set
    End Property

    ' ItemCurrent property (the current number of global item processed so far)
    Public Property ItemCurrent As Integer
        Get
            Return iItemCurrent
        End Get
        Set(value As Integer)
            iItemCurrent = value
            priCalcolaProgresso()
        End Set
    End Property

    ' RepeatCount property (the number of item processed during the iterations)
    Public Property RepeatCount As Integer
        Get
            Return iRepeatCount
        End Get
        Set(value As Integer)
            ' Unlike ItemCount and ItemCurrent, the repeat counters take no part in any percentage
            ' here.
            iRepeatCount = value
        End Set
    End Property

    ' RepeatCurrent property (the current number of iterations so far)
    Public Property RepeatCurrent As Integer
        Get
            Return iRepeatCurrent
        End Get
        Set(value As Integer)
            iRepeatCurrent = value
        End Set
    End Property

    ' Level property
    Public Property Level As Integer
        Get
            Return iLevel
        End Get
        Set(value As Integer)
            iLevel = value
        End Set
    End Property

    ' GlobalMessage property
    Public ReadOnly Property GlobalMessage As String
        Get
            Return sGlobalMessage
        End Get
    End Property

    ' LastException property
    Public Overridable Property LastException As Exception
        Get
            Return exLastException
        End Get
        Set(value As Exception)
            exLastException = value
            ' Assigning Nothing clears the stored exception without raising the event. No event
            ' fires when there are no handlers, and the sender is Parent, which stays Nothing
            ' until assigned.
            If value IsNot Nothing AndAlso Events("ExceptionThrown") IsNot Nothing Then
                RaiseEvent ExceptionThrown(Parent, New Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs(exLastException))
            End If
        End Set
    End Property

    ' Parent property
    Public Property Parent As DataObjectCommand
        Get
            Return cParent
        End Get
        Set(value As DataObjectCommand)
            cParent = value
        End Set
    End Property

    ' PushProgressBar method
    Public Sub PushProgressBar(iTotRows As Integer)
        Try
            ' A nonzero Level with a total of zero or less falls to the Else branch, so it resets
            ' the global counters instead of touching a row.
            If Level <> 0 And iTotRows > 0 Then
                ' Find works because Level is the table's primary key. Pushing the same Level
                ' again reuses its row, resetting its counts but keeping its last Message.
                Dim drProgress As DataRow = ProgressTable.Rows.Find(Level)

                If drProgress Is Nothing Then
                    ' create
                    drProgress = ProgressTable.NewRow
                    drProgress("Level") = Level
                    drProgress("Message") = String.Empty

                    ' add
                    ProgressTable.Rows.Add(drProgress)
                End If

                drProgress("CurrentRow") = 0
                drProgress("Progress") = 0
                drProgress("TotRows") = iTotRows
                OnProgressChanged()
            Else
                ' ItemCount is set before ItemCurrent, so GlobalProgress is recomputed twice: with
                ' an old ItemCurrent of 4 and a new total of 10 it becomes 40 and then 0.
                ItemCount = iTotRows
                ItemCurrent = 0
            End If
        Catch ex As Exception
            LastException = ex
        End Try
    End Sub

    ' PopProgressBar method
    Public Sub PopProgressBar()
        Try
            If Level <> 0 Then
                Dim drProgress As DataRow = ProgressTable.Rows.Find(Level)

                ' Progress is forced to 100 and ProgressChanged raised while the row still exists,
                ' so listeners see the finished bar before a second event shows it gone.
                If drProgress IsNot Nothing Then
                    ' remove
                    drProgress("Progress") = 100
                    OnProgressChanged()
                    drProgress.Delete()
                    ' AcceptChanges commits the deletion for the whole DataSet, removing the row
                    ' so a later Push at this Level adds a new one.
                    AcceptChanges()
                    OnProgressChanged()
                End If
            Else
                ' At Level 0, finishing sets ItemCurrent to ItemCount, which gives GlobalProgress
                ' 100 whenever ItemCount is positive.
                ItemCurrent = ItemCount
            End If
        Catch ex As Exception
            LastException = ex
        End Try
    End Sub

    ' PopAll method
    Public Sub PopAll()
        Try
            ' empty progress table
            ProgressTable.Rows.Clear()

            ' set
            ItemCurrent = 0
            ' ItemCurrent is zeroed before ItemCount, so each recompute lands on 0. Level is reset
            ' so later calls act on the global counters.
            ItemCount = 0
            Level = 0
            ' The explicit event reports the cleared table, which the GlobalProgress setter would
            ' not report if the percentage was already 0.
            OnProgressChanged()
        Catch ex As Exception
            LastException = ex
        End Try
    End Sub

    ' UpdateProgressBar method (shortcut)
    Public Sub UpdateProgressBar(sMessage As String)
        ' redirect
        UpdateProgressBar(sMessage, 1)
    End Sub

    ' UpdateProgressBar method
    Public Sub UpdateProgressBar(sMessage As String, iIncrement As Integer)
        Try
            If Level <> 0 Then
                Dim drProgress As DataRow = ProgressTable.Rows.Find(Level)

                ' If no bar was pushed at the current Level, the call does nothing, not even
                ' update the message.
                If drProgress IsNot Nothing Then
                    Dim iCurr As Integer = CInt(drProgress("CurrentRow"))
                    Dim iTot As Integer = CInt(drProgress("TotRows"))

                    ' An increment of 0 only rewrites the message and leaves CurrentRow and
                    ' Progress as they were; a negative increment moves the count back.
                    If iIncrement <> 0 Then
                        iCurr = iCurr + iIncrement
                        drProgress("CurrentRow") = iCurr

                        Dim iPerc As Integer = 0

                        If iTot > 0 Then
                            ' The division is done in Double and CInt rounds half to even, so 1 of
                            ' 8 gives 12.5 -> 12 and 3 of 8 gives 37.5 -> 38. The percentage and
                            ' the message below both use the count after this call's
                            ' increment. Nothing clamps the result, so a count above TotRows gives
                            ' more than 100.
                            iPerc = CInt((100 * iCurr) / iTot)
                        End If

                        drProgress("Progress") = iPerc
                    End If
                    ' For a row at CurrentRow 2 of TotRows 8 called with "Loading" and increment
                    ' 0, the message becomes "Loading (2/8)" and Progress is unchanged.
                    drProgress("Message") = String.Format("{0} ({1}/{2})", sMessage, iCurr, iTot)
                    OnProgressChanged()
                End If
            Else
                ' set global progress values
                ItemCurrent = ItemCurrent + iIncrement
                ' This branch raises ProgressChanged only through ItemCurrent's recompute, so a
                ' step that leaves the percentage unchanged reports no one of the new message.
                sGlobalMessage = String.Format("{0} ({1}/{2})", sMessage, ItemCurrent, ItemCount)
            End If
        Catch ex As Exception
            LastException = ex
        End Try
    End Sub

    ' *******************************************************************************
    ' maintains GlobalProgress property updated
    ' *******************************************************************************
    Private Sub priCalcolaProgresso()
        If ItemCount > 0 Then
            ' Integer division truncates, so 2 of 3 gives 66. A count of 5 of 4 gives 125 and is
            ' clamped to 100, and negative results clamp to 0.
            Dim iGlob As Integer = (100 * ItemCurrent) \ ItemCount

            If iGlob < 0 Then
                iGlob = 0
            End If
            If iGlob > 100 Then
                iGlob = 100
            End If
            GlobalProgress = CByte(iGlob)
        Else
            ' A total of zero or less yields 0 instead of dividing by zero.
            GlobalProgress = 0
        End If
    End Sub

    ' *******************************************************************************
    ' initializes ProgressTable
    ' *******************************************************************************
    Private Sub priInitProgressTable()
        ' Level is the non-null primary key, which is what lets the bar methods use
        ' Rows.Find(Level). CurrentRow and TotRows default to 0, while Message and Progress have
        ' no default.
        With Tables.Add("Progress")
            Using colLevel As DataColumn = .Columns.Add("Level", GetType(Integer))
                colLevel.AllowDBNull = False
                .PrimaryKey = New DataColumn() {colLevel}
            End Using
            .Columns.Add("Message", GetType(String))
            Using colCurrentRow As DataColumn = .Columns.Add("CurrentRow", GetType(Integer))
                colCurrentRow.DefaultValue = 0
            End Using
            Using colTotRows As DataColumn = .Columns.Add("TotRows", GetType(Integer))
                colTotRows.DefaultValue = 0
            End Using
            .Columns.Add("Progress", GetType(Integer))
        End With
    End Sub

    ' OnProgressChanged method
    Friend Sub OnProgressChanged()
        ' fire event
        If Events("ProgressChanged") IsNot Nothing Then
            ' The inherited Events list entry is checked first, so nothing is raised when no
            ' handler is attached.
            RaiseEvent ProgressChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ' ProgressChanged event
    Public Custom Event ProgressChanged As EventHandler(Of EventArgs)
        AddHandler(value As EventHandler(Of EventArgs))
            ' Handlers are kept in the inherited Events list under a string key. The first one is
            ' stored by Events.AddHandler, and later ones are combined into the same multicast
            ' delegate.
            Dim existing As EventHandler(Of EventArgs) = CType(Events("ProgressChanged"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                Events.AddHandler("ProgressChanged", value)
                Return
            End If
            Events("ProgressChanged") = CType([Delegate].Combine(existing, value), EventHandler(Of EventArgs))
        End AddHandler
        RemoveHandler(value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Events("ProgressChanged"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                Events.RemoveHandler("ProgressChanged", value)
                Return
            End If
            ' Removing the last handler leaves Nothing in the entry, which the raise paths treat
            ' as no subscribers.
            Events("ProgressChanged") = CType([Delegate].Remove(existing, value), EventHandler(Of EventArgs))
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
            Dim handler As EventHandler(Of EventArgs) = CType(Events("ProgressChanged"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ' Exception event
    Public Custom Event ExceptionThrown As Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs)
        AddHandler(value As Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs))
            ' Stored and combined the same way as ProgressChanged, under the key that
            ' LastException checks before raising.
            Dim existing As Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs))
            If existing Is Nothing Then
                Events.AddHandler("ExceptionThrown", value)
                Return
            End If
            Events("ExceptionThrown") = CType([Delegate].Combine(existing, value), Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs))
        End AddHandler
        RemoveHandler(value As Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs))
            Dim existing As Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs))
            If existing Is Nothing Then
                Events.RemoveHandler("ExceptionThrown", value)
                Return
            End If
            Events("ExceptionThrown") = CType([Delegate].Remove(existing, value), Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs))
        End RemoveHandler
        RaiseEvent(sender As DataObjectCommand, e As Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs)
            ' The sender is typed as DataObjectCommand, so LastException passes Parent rather than
            ' this object.
            Dim handler As Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs) = CType(Events("ExceptionThrown"), Jallavik.DataObjects.Library.Events.ExceptionThrownEventHandler(Of Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
End Class
