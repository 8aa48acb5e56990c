' Keeps an ordered list of mixed entries, tags and plain text, behind the non-generic IList
' contract and reports changes through three events. Add and Insert store any object but raise
' eTagAdded only for INavajoTag values; Append stores the value's string form and raises
' eTextAppended; Remove and RemoveAt raise eTagRemoved for removed tags. Each event is raised
' after the list has changed, so handlers see the new contents and count. Handlers sit in a
' private EventHandlerList keyed by event name, and the On methods build no arguments when a key
' has no handler.
Option Strict On
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.Navajo.Core
  Public Class clNavajoTagCollection
    Implements INavajoTagCollection

#Region " Eventi... "

    ''' <summary>
    ''' Called after the tag is already in the list; a subclass that overrides without calling the
    ''' base stops the event.
    ''' </summary>
    Protected Overridable Sub OnTagAdding(ByVal cTag As INavajoTag)
      If Not Events("eTagAdded") Is Nothing Then
        Dim e As New EventArgs(Of INavajoTag)(cTag)
        RaiseEvent eTagAdded(Me, e)
      End If
    End Sub

    Protected Overridable Sub OnTagRemoving(ByVal cTag As INavajoTag)
      If Not Events("eTagRemoved") Is Nothing Then
        Dim e As New EventArgs(Of INavajoTag)(cTag)
        RaiseEvent eTagRemoved(Me, e)
      End If
    End Sub

    ''' <summary>
    ''' Receives the string already stored, not the original object.
    ''' </summary>
    Protected Overridable Sub OnTextAppending(ByVal sText As String)
      If Not Events("eTextAppended") Is Nothing Then
        Dim e As New EventArgs(Of String)(sText)
        RaiseEvent eTextAppended(Me, e)
      End If
    End Sub

#End Region

#Region " Proprieta'... "

    ''' <summary>
    ''' All three events share one pattern: the first handler is added under the key, later ones are
    ''' combined into the stored multicast delegate, and raising invokes whatever delegate is stored
    ''' under that key.
    ''' </summary>
    Public Custom Event eTagAdded As EventHandler(Of EventArgs(Of INavajoTag)) Implements INavajoTagCollection.eTagAdded
      AddHandler(ByVal value As EventHandler(Of EventArgs(Of INavajoTag)))
        Dim hExisting As EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagAdded"), EventHandler(Of EventArgs(Of INavajoTag)))
        If hExisting Is Nothing Then
          Events.AddHandler("eTagAdded", value)
        Else
          Events("eTagAdded") = [Delegate].Combine(hExisting, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of INavajoTag)))
        Dim hExisting As EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagAdded"), EventHandler(Of EventArgs(Of INavajoTag)))
        If hExisting Is Nothing Then
          Events.RemoveHandler("eTagAdded", value)
        Else
          Events("eTagAdded") = [Delegate].Remove(hExisting, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of INavajoTag))
        Dim hEvent As EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagAdded"), EventHandler(Of EventArgs(Of INavajoTag)))
        If Not hEvent Is Nothing Then
          hEvent.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    Public Custom Event eTagRemoved As EventHandler(Of EventArgs(Of INavajoTag)) Implements INavajoTagCollection.eTagRemoved
      AddHandler(ByVal value As EventHandler(Of EventArgs(Of INavajoTag)))
        Dim hExisting As EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagRemoved"), EventHandler(Of EventArgs(Of INavajoTag)))
        If hExisting Is Nothing Then
          Events.AddHandler("eTagRemoved", value)
        Else
          Events("eTagRemoved") = [Delegate].Combine(hExisting, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of INavajoTag)))
        Dim hExisting As EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagRemoved"), EventHandler(Of EventArgs(Of INavajoTag)))
        If hExisting Is Nothing Then
          Events.RemoveHandler("eTagRemoved", value)
        Else
          Events("eTagRemoved") = [Delegate].Remove(hExisting, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of INavajoTag))
        Dim hEvent As EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagRemoved"), EventHandler(Of EventArgs(Of INavajoTag)))
        If Not hEvent Is Nothing Then
          hEvent.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    Public Custom Event eTextAppended As EventHandler(Of EventArgs(Of String)) Implements INavajoTagCollection.eTextAppended
      AddHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
        Dim hExisting As EventHandler(Of EventArgs(Of String)) = CType(Events("eTextAppended"), EventHandler(Of EventArgs(Of String)))
        If hExisting Is Nothing Then
          Events.AddHandler("eTextAppended", value)
        Else
          Events("eTextAppended") = [Delegate].Combine(hExisting, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
        Dim hExisting As EventHandler(Of EventArgs(Of String)) = CType(Events("eTextAppended"), EventHandler(Of EventArgs(Of String)))
        If hExisting Is Nothing Then
          Events.RemoveHandler("eTextAppended", value)
        Else
          Events("eTextAppended") = [Delegate].Remove(hExisting, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of String))
        Dim hEvent As EventHandler(Of EventArgs(Of String)) = CType(Events("eTextAppended"), EventHandler(Of EventArgs(Of String)))
        If Not hEvent Is Nothing Then
          hEvent.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

#End Region

#Region " Elenco elementi collezione... "

    ''' <summary>
    ''' The target must be an Object() array, because the CType cast throws for any other array
    ''' type; copying starts at index in the target.
    ''' </summary>
    Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
      lisInternal.CopyTo(CType(array, Object()), index)
    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
      Get
        Return lisInternal.Count
      End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
      Get
        Return False
      End Get
    End Property

    ''' <summary>
    ''' Exposes the inner list's sync root; the collection itself takes no lock, as IsSynchronized
    ''' reports.
    ''' </summary>
    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
      Get
        Return CType(lisInternal, System.Collections.ICollection).SyncRoot
      End Get
    End Property

    ''' <summary>
    ''' Enumerates the inner list directly, so changing the collection during enumeration makes the
    ''' enumerator throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      Return lisInternal.GetEnumerator
    End Function

#End Region

#Region " Funzioni accesso... "


    ''' <summary>
    ''' Returns Count - 1, the index of the entry just appended; adding to a three-entry collection
    ''' returns 3.
    ''' </summary>
    Public Function Add(ByVal value As Object) As Integer Implements System.Collections.IList.Add
      lisInternal.Add(value)
      If TypeOf (value) Is INavajoTag Then Me.OnTagAdding(CType(value, INavajoTag))
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' The value goes through ToString before it is stored, so a tag passed here is kept as text
    ''' and raises no eTagAdded; a Nothing value throws before anything is added.
    ''' </summary>
    Public Function Append(ByVal value As Object, ByVal iStringContent As enStringContent) As Integer Implements INavajoTagCollection.Append
      Dim sNew As String
      sNew = value.ToString
      lisInternal.Add(sNew)
      Me.OnTextAppending(sNew)

      Return Me.Count - 1
    End Function

    Public Sub Clear() Implements System.Collections.IList.Clear
    End Sub

    ''' <summary>
    ''' Uses the inner list's default equality, so a string entry matches an equal string.
    ''' </summary>
    Public Function Contains(ByVal value As Object) As Boolean Implements System.Collections.IList.Contains
      Return lisInternal.Contains(value)
    End Function

    Public Function IndexOf(ByVal value As Object) As Integer Implements System.Collections.IList.IndexOf
      Return lisInternal.IndexOf(value)
    End Function

    ''' <summary>
    ''' The index must lie between 0 and Count inclusive; otherwise the list throws before any event
    ''' is raised.
    ''' </summary>
    Public Sub Insert(ByVal index As Integer, ByVal value As Object) Implements System.Collections.IList.Insert
      lisInternal.Insert(index, value)
      If TypeOf (value) Is INavajoTag Then Me.OnTagAdding(CType(value, INavajoTag))
    End Sub

    Public ReadOnly Property IsFixedSize() As Boolean Implements System.Collections.IList.IsFixedSize
      Get
        Return False
      End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.IList.IsReadOnly
      Get
        Return False
      End Get
    End Property

    ''' <summary>
    ''' The setter is Protected and raises no events, so replacing an entry bypasses the added and
    ''' removed notifications.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As Object Implements System.Collections.IList.Item
      Get
        Return lisInternal(index)
      End Get
      Protected Set(ByVal value As Object)
        lisInternal(index) = value
      End Set
    End Property

    ''' <summary>
    ''' The removed event fires for an INavajoTag only when it was found in the list and removed.
    ''' </summary>
    Public Sub Remove(ByVal value As Object) Implements System.Collections.IList.Remove
      ' Only the first entry equal to value is removed.
      If lisInternal.Remove(value) AndAlso TypeOf (value) Is INavajoTag Then Me.OnTagRemoving(CType(value, INavajoTag))
    End Sub

    ''' <summary>
    ''' Removes the entry at index; a removed tag raises the removed event.
    ''' </summary>
    Public Sub RemoveAt(ByVal index As Integer) Implements System.Collections.IList.RemoveAt
      Dim objRemovingObject As Object
      ' Read before removal so the event can carry the removed object; an out-of-range index
      ' throws here and leaves the list unchanged.
      objRemovingObject = Me.Item(index)
      lisInternal.RemoveAt(index)
      If TypeOf (objRemovingObject) Is INavajoTag Then Me.OnTagRemoving(CType(objRemovingObject, INavajoTag))
    End Sub

#End Region

#Region " Costruttori... "

    ''' <summary>
    ''' Starts empty with room for ten entries.
    ''' </summary>
    Public Sub New()
      MyClass.lisInternal = New List(Of Object)(10)
    End Sub

    ''' <summary>
    ''' Copies the array's elements, so later changes to the array do not reach the collection; a
    ''' Nothing array throws.
    ''' </summary>
    Public Sub New(ByVal objItemsNEW() As Object)
      MyClass.lisInternal = New List(Of Object)(objItemsNEW)
    End Sub

#End Region

#Region " Variabili di classe... "

    ''' <summary>
    ''' A private list, because the class is not a component; the custom events above look handlers
    ''' up in it by key name.
    ''' </summary>
    Private Events As New EventHandlerList
    Private lisInternal As List(Of Object)

#End Region

  End Class
End Namespace
