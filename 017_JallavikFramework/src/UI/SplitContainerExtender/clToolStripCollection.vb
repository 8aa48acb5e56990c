' Keeps an ordered list of ToolStrip objects behind the IList interface and lets subscribers veto
' additions and removals. Add, Insert and the indexer setter ask OnToolStripAdding first, while
' Remove, RemoveAt, Clear and the setter ask OnToolStripRemoving. Each of these raises a
' cancellable event whose handlers are kept in the shared Events list under a string key. Count,
' Contains, IndexOf, CopyTo and enumeration read the inner list directly and raise nothing. The
' indexer setter is a Remove followed by an Insert at the same index, so one replacement fires
' both events.
Imports System.Windows.Forms

Namespace Jallavik.Framework.UI.SplitContainerExtender
Public Class clToolStripCollection
    Implements IList(Of ToolStrip)

    ''' <summary>
    ''' Backing store that every read and write goes through; either constructor creates it before
    ''' any other member can run.
    ''' </summary>
    Private lisInternal As List(Of ToolStrip)

#Region " Eventos "

    ''' <summary>
    ''' Handler storage for both custom events, keyed by the strings eToolStripAdded and
    ''' eToolStripRemoved; the On methods check for an entry here so no event args are built when
    ''' nobody listens.
    ''' </summary>
    Protected ReadOnly Events As New System.ComponentModel.EventHandlerList()


    ''' <summary>
    ''' Returns True when no handler is registered; otherwise it raises eToolStripAdded with the
    ''' strip and returns False if Cancel was set. The event fires before the list changes, so
    ''' handlers still see the old contents.
    ''' </summary>
    Protected Overridable Function OnToolStripAdding(ByVal barToolStrip As ToolStrip) As Boolean
        Dim lidEvent As CancelEventArgs(Of ToolStrip)

        OnToolStripAdding = True
        If Events("eToolStripAdded") IsNot Nothing Then
            lidEvent = New CancelEventArgs(Of ToolStrip)(barToolStrip)
            RaiseEvent eToolStripAdded(Me, lidEvent)
            OnToolStripAdding = (lidEvent.Cancel = False)
        End If
    End Function
    ''' <summary>
    ''' Handlers are merged into one multicast delegate under the same key, so they run in
    ''' subscription order and the last one to set Cancel decides.
    ''' </summary>
    Public Custom Event eToolStripAdded As EventHandler(Of CancelEventArgs(Of ToolStrip))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of ToolStrip)))
            Dim lidHandler As EventHandler(Of CancelEventArgs(Of ToolStrip)) = CType(Events("eToolStripAdded"), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            If lidHandler Is Nothing Then
                Events.AddHandler("eToolStripAdded", value)
            Else
                Events("eToolStripAdded") = CType([Delegate].Combine(lidHandler, value), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of ToolStrip)))
            Dim lidHandler As EventHandler(Of CancelEventArgs(Of ToolStrip)) = CType(Events("eToolStripAdded"), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            If lidHandler Is Nothing Then
                Events.RemoveHandler("eToolStripAdded", value)
            Else
                Events("eToolStripAdded") = CType([Delegate].Remove(lidHandler, value), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of ToolStrip))
            Dim lidHandler As EventHandler(Of CancelEventArgs(Of ToolStrip)) = CType(Events("eToolStripAdded"), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            If lidHandler IsNot Nothing Then
                lidHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event


    ''' <summary>
    ''' Works like OnToolStripAdding but for removals: it returns True with no handler, otherwise
    ''' the inverse of Cancel after eToolStripRemoved has run, while the strip is still in the list.
    ''' </summary>
    Protected Overridable Function OnToolStripRemoving(ByVal barToolStrip As ToolStrip) As Boolean
        Dim lidEvent As CancelEventArgs(Of ToolStrip)

        OnToolStripRemoving = True
        If Events("eToolStripRemoved") IsNot Nothing Then
            lidEvent = New CancelEventArgs(Of ToolStrip)(barToolStrip)
            RaiseEvent eToolStripRemoved(Me, lidEvent)
            OnToolStripRemoving = (lidEvent.Cancel = False)
        End If
    End Function
    Public Custom Event eToolStripRemoved As EventHandler(Of CancelEventArgs(Of ToolStrip))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of ToolStrip)))
            Dim lidHandler As EventHandler(Of CancelEventArgs(Of ToolStrip)) = CType(Events("eToolStripRemoved"), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            If lidHandler Is Nothing Then
                Events.AddHandler("eToolStripRemoved", value)
            Else
                Events("eToolStripRemoved") = CType([Delegate].Combine(lidHandler, value), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of ToolStrip)))
            Dim lidHandler As EventHandler(Of CancelEventArgs(Of ToolStrip)) = CType(Events("eToolStripRemoved"), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            If lidHandler Is Nothing Then
                Events.RemoveHandler("eToolStripRemoved", value)
            Else
                Events("eToolStripRemoved") = CType([Delegate].Remove(lidHandler, value), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of ToolStrip))
            Dim lidHandler As EventHandler(Of CancelEventArgs(Of ToolStrip)) = CType(Events("eToolStripRemoved"), EventHandler(Of CancelEventArgs(Of ToolStrip)))
            If lidHandler IsNot Nothing Then
                lidHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Propiedad(es) "
    ReadOnly Property Count() As Integer Implements IList(Of ToolStrip).Count
        Get
            Return Me.lisInternal.Count
        End Get
    End Property

    ReadOnly Property IsReadOnly() As Boolean Implements IList(Of ToolStrip).IsReadOnly
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The setter removes the current strip and inserts the new one at the same index only when the
    ''' removal was allowed; if it is vetoed, the slot keeps its old strip.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As ToolStrip Implements IList(Of ToolStrip).Item
        Get
            Return Me.lisInternal.Item(index)
        End Get
        Set(ByVal value As ToolStrip)
            If Remove(Me.lisInternal.Item(index)) Then Insert(index, value)
        End Set
    End Property

#End Region

#Region " Metodo(s) "

#Region " Publico(s) "
    ''' <summary>
    ''' A vetoed add is dropped without notice; null and duplicate strips reach the list unless a
    ''' handler cancels them.
    ''' </summary>
    Public Sub Add(ByVal item As ToolStrip) Implements IList(Of ToolStrip).Add
        If OnToolStripAdding(item) = True Then Me.lisInternal.Add(item)
    End Sub

    ''' <summary>
    ''' Asks about each strip first and removes afterwards, because removing from a List inside a
    ''' For Each over it would throw. Strips whose removal was vetoed stay, so three strips with one
    ''' veto leave one behind.
    ''' </summary>
    Public Sub Clear() Implements IList(Of ToolStrip).Clear
        Dim lisTmp As List(Of ToolStrip) = Nothing

        For Each item As ToolStrip In Me.lisInternal
            If OnToolStripRemoving(item) Then
                If lisTmp Is Nothing Then
                    lisTmp = New List(Of ToolStrip) From {item}
                Else
                    lisTmp.Add(item)
                End If
            End If
        Next
        If Not lisTmp Is Nothing Then
            For Each it As ToolStrip In lisTmp
                Me.lisInternal.Remove(it)
            Next
        End If
    End Sub

    Public Sub CopyTo(ByVal array() As ToolStrip, ByVal arrayIndex As Integer) Implements IList(Of ToolStrip).CopyTo
        Me.lisInternal.CopyTo(array, arrayIndex)
    End Sub

    Public Sub Insert(ByVal index As Integer, ByVal item As ToolStrip) Implements IList(Of ToolStrip).Insert
        If OnToolStripAdding(item) = True Then Me.lisInternal.Insert(index, item)
    End Sub

    ''' <summary>
    ''' Reads the strip at index and removes it by value, so with duplicates the first equal entry
    ''' goes, which lies before index if the same strip appears earlier.
    ''' </summary>
    Public Sub RemoveAt(ByVal index As Integer) Implements IList(Of ToolStrip).RemoveAt
        Me.Remove(Me.Item(index))
    End Sub

    ''' <summary>
    ''' Contains, IndexOf, CopyTo and both enumerators bypass the events and read the inner list as
    ''' it is.
    ''' </summary>
    Public Function Contains(ByVal item As ToolStrip) As Boolean Implements IList(Of ToolStrip).Contains
        Return Me.lisInternal.Contains(item)
    End Function

    ''' <summary>
    ''' Changing the collection while this enumerator is in use makes its next MoveNext throw, as
    ''' with any List enumerator.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of ToolStrip) Implements IList(Of ToolStrip).GetEnumerator
        Return Me.lisInternal.GetEnumerator
    End Function

    Public Function IndexOf(ByVal item As ToolStrip) As Integer Implements IList(Of ToolStrip).IndexOf
        Return Me.lisInternal.IndexOf(item)
    End Function

    Public Function Remove(ByVal item As ToolStrip) As Boolean Implements IList(Of ToolStrip).Remove
        If OnToolStripRemoving(item) Then
            Return Me.lisInternal.Remove(item)
        Else
            Return False
        End If
    End Function

    Private Function GetEnumerator1() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        Return Me.lisInternal.GetEnumerator
    End Function
#End Region

#End Region

#Region " Constructor(es) "
    Public Sub New()
        MyBase.New()
        ' Reserves room for ten strips; Count still starts at zero.
        Me.lisInternal = New List(Of ToolStrip)(10)
    End Sub

    ''' <summary>
    ''' Copies the given strips without raising eToolStripAdded, so a subclass can seed the list
    ''' with no handler able to veto; a null array makes the List constructor throw.
    ''' </summary>
    Protected Sub New(ByVal objItemsNEW As ToolStrip())
        MyBase.New()
        Me.lisInternal = New List(Of ToolStrip)(objItemsNEW)
    End Sub
#End Region

End Class

End Namespace
