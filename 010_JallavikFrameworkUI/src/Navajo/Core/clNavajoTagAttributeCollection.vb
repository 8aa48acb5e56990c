' Keeps an ordered list of tag attributes behind the IList interface and reports additions and
' removals through two events. Their handlers are stored in an EventHandlerList that is created on
' first use. Add and Insert raise eAttributeAdded after the list changes. Remove and RemoveAt
' raise eAttributeRemoved only after an item has actually left. Clear and the Item setter change
' the list without raising anything, so listeners find the collection already updated whenever
' their handler runs.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports System

Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Core.Enums

#End Region

Namespace Navajo.Core
    ''' <summary>
    ''' Represent a collection of HTML5 tag attributes
    ''' </summary>
    Public Class clNavajoTagAttributeCollection
        Implements INavajoTagAttributeCollection

#Region " Constructors "

        ''' <summary>
        ''' Starts empty, with room for 10 attributes before the list has to grow.
        ''' </summary>
        Public Sub New()
            lisInternal = New List(Of clNavajoTagAttribute)(10)

        End Sub
        ''' <summary>
        ''' Copies the array's items, Nothing entries included; a Nothing array makes the List
        ''' constructor throw ArgumentNullException.
        ''' </summary>
        Public Sub New(attrItemsNEW As clNavajoTagAttribute())
            lisInternal = New List(Of clNavajoTagAttribute)(attrItemsNEW)

        End Sub

#End Region

#Region " Privates "

        Private lisInternal As List(Of clNavajoTagAttribute)

#End Region

#Region " Properties "

        ''' <summary>
        ''' Created on first use, so a collection with no subscribers never allocates a handler
        ''' list.
        ''' </summary>
        Protected ReadOnly Property Events As System.ComponentModel.EventHandlerList
            Get

                If (cEvents Is Nothing) Then

                    cEvents = New System.ComponentModel.EventHandlerList()

                End If

                Return cEvents

            End Get
        End Property
        Private cEvents As System.ComponentModel.EventHandlerList


#End Region

#Region " Methods "

        ''' <summary>
        ''' Raises the <see cref="eAttributeAdded"/> event.
        ''' </summary>
        ''' <param name="cAttribute">An <see cref="clNavajoTagAttribute"/> that represents the tag attribute being added.</param>
        Protected Overridable Sub OnAttributeAdding(cAttribute As clNavajoTagAttribute)
            Dim a_eventTagAttributeAdded As EventArgs(Of clNavajoTagAttribute)

            ' Testing cEvents first avoids creating the handler list through Events just to find
            ' it empty. An entry emptied by removing its last handler reads as Nothing and also
            ' skips raising.
            If (Me.cEvents IsNot Nothing) AndAlso (Not Me.Events("eAttributeAdded") Is Nothing) Then

                a_eventTagAttributeAdded = New EventArgs(Of clNavajoTagAttribute)(cAttribute)
                RaiseEvent eAttributeAdded(Me, a_eventTagAttributeAdded)

            End If

        End Sub
        ''' <summary>
        ''' Handlers are stored under the string key "eAttributeAdded". Every accessor and
        ''' OnAttributeAdding must use that same literal, because EventHandlerList matches keys by
        ''' object reference and only string interning makes equal literals the same object.
        ''' </summary>
        Public Custom Event eAttributeAdded As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) Implements INavajoTagAttributeCollection.eAttributeAdded
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of clNavajoTagAttribute)))

                Dim a_eventToRegister As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) = DirectCast(Me.Events("eAttributeAdded"), EventHandler(Of EventArgs(Of clNavajoTagAttribute)))
                If (a_eventToRegister Is Nothing) Then

                    Me.Events.AddHandler("eAttributeAdded", value)

                Else

                    ' With an existing entry, the new handler is combined onto it and the entry is
                    ' replaced. Both branches leave one multicast delegate under the key, called
                    ' in the order the handlers were added.
                    Me.Events("eAttributeAdded") = [Delegate].Combine(DirectCast(a_eventToRegister, [Delegate]), DirectCast(value, [Delegate]))

                End If

            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of clNavajoTagAttribute)))

                Dim a_eventToUnRegister As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) = DirectCast(Me.Events("eAttributeAdded"), EventHandler(Of EventArgs(Of clNavajoTagAttribute)))
                If (a_eventToUnRegister Is Nothing) Then

                    ' With no entry there is nothing to remove, and this call changes nothing.
                    Me.Events.RemoveHandler("eAttributeAdded", value)

                Else

                    ' Delegate.Remove drops the last matching occurrence; removing the only
                    ' handler stores Nothing, which OnAttributeAdding then treats as no
                    ' subscribers.
                    Me.Events("eAttributeAdded") = [Delegate].Remove(DirectCast(a_eventToUnRegister, [Delegate]), DirectCast(value, [Delegate]))

                End If

            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of clNavajoTagAttribute))

                ' The delegate is read once into a local, so the call uses a single invocation
                ' list even if handlers unsubscribe while it runs.
                Dim handler As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) = DirectCast(Me.Events("eAttributeAdded"), EventHandler(Of EventArgs(Of clNavajoTagAttribute)))
                If (Not handler Is Nothing) Then
                    handler(sender, e)
                End If

            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raises the <see cref="eAttributeRemoved"/> event.
        ''' </summary>
        ''' <param name="cAttribute">An <see cref="clNavajoTagAttribute"/> that represents the tag attribute being removed.</param>
        Protected Overridable Sub OnAttributeRemoving(cAttribute As clNavajoTagAttribute)
            Dim a_eventTagAttributeRemoved As EventArgs(Of clNavajoTagAttribute)

            If (Me.cEvents IsNot Nothing) AndAlso (Not Me.Events("eAttributeRemoved") Is Nothing) Then

                a_eventTagAttributeRemoved = New EventArgs(Of clNavajoTagAttribute)(cAttribute)
                RaiseEvent eAttributeRemoved(Me, a_eventTagAttributeRemoved)

            End If

        End Sub
        ''' <summary>
        ''' Uses the same storage scheme as eAttributeAdded under its own key "eAttributeRemoved",
        ''' so the two events keep separate handler chains.
        ''' </summary>
        Public Custom Event eAttributeRemoved As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) Implements INavajoTagAttributeCollection.eAttributeRemoved
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of clNavajoTagAttribute)))

                Dim a_eventToRegister As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) = DirectCast(Me.Events("eAttributeRemoved"), EventHandler(Of EventArgs(Of clNavajoTagAttribute)))
                If (a_eventToRegister Is Nothing) Then

                    Me.Events.AddHandler("eAttributeRemoved", value)

                Else

                    Me.Events("eAttributeRemoved") = [Delegate].Combine(DirectCast(a_eventToRegister, [Delegate]), DirectCast(value, [Delegate]))

                End If

            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of clNavajoTagAttribute)))

                Dim a_eventToUnRegister As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) = DirectCast(Me.Events("eAttributeRemoved"), EventHandler(Of EventArgs(Of clNavajoTagAttribute)))
                If (a_eventToUnRegister Is Nothing) Then

                    Me.Events.RemoveHandler("eAttributeRemoved", value)

                Else

                    Me.Events("eAttributeRemoved") = [Delegate].Remove(DirectCast(a_eventToUnRegister, [Delegate]), DirectCast(value, [Delegate]))

                End If

            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of clNavajoTagAttribute))

                Dim handler As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) = DirectCast(Me.Events("eAttributeRemoved"), EventHandler(Of EventArgs(Of clNavajoTagAttribute)))
                If (Not handler Is Nothing) Then
                    handler(sender, e)
                End If

            End RaiseEvent
        End Event

        ''' <summary>
        ''' The item is stored before the event fires, so a handler that reads the collection
        ''' already finds it. Nothing and duplicates are accepted and still raise the event.
        ''' </summary>
        Public Sub Add(value As clNavajoTagAttribute) Implements ICollection(Of clNavajoTagAttribute).Add

            Me.lisInternal.Add(value)
            Me.OnAttributeAdding(value)

        End Sub

        Public Sub Clear() Implements ICollection(Of clNavajoTagAttribute).Clear

            ' Clearing raises no removed events, so listeners are not told that attributes went
            ' away.
            Me.lisInternal.Clear()

        End Sub

        Public Function Contains(value As clNavajoTagAttribute) As Boolean Implements ICollection(Of clNavajoTagAttribute).Contains

            Return Me.lisInternal.Contains(value)

        End Function

        Public Sub CopyTo(array() As clNavajoTagAttribute, arrayIndex As Integer) Implements ICollection(Of clNavajoTagAttribute).CopyTo

            Me.lisInternal.CopyTo(array, arrayIndex)

        End Sub

        Public ReadOnly Property Count As Integer Implements ICollection(Of clNavajoTagAttribute).Count
            Get
                Return Me.lisInternal.Count
            End Get
        End Property

        Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of clNavajoTagAttribute).IsReadOnly
            Get
                Return False
            End Get
        End Property

        Public Function Remove(value As clNavajoTagAttribute) As Boolean Implements ICollection(Of clNavajoTagAttribute).Remove

            ' An item not in the list returns False without raising anything; with duplicates,
            ' only the first match is removed and one event fires.
            If (Not Me.lisInternal.Remove(value)) Then
                Return False
            End If
            Me.OnAttributeRemoving(value)
            Return True

        End Function

        ''' <summary>
        ''' Public typed enumerator. The private method below exposes it as the IEnumerable(Of T)
        ''' implementation, and GetEnumerator at the end serves the non-generic interface, all over
        ''' the same list.
        ''' </summary>
        Public Function GetEnumeratorOf() As IEnumerator(Of clNavajoTagAttribute)

            Return Me.lisInternal.GetEnumerator

        End Function
        Private Function GetGenericEnumerator() As IEnumerator(Of clNavajoTagAttribute) Implements IEnumerable(Of clNavajoTagAttribute).GetEnumerator

            Return Me.GetEnumeratorOf

        End Function

        Public Function IndexOf(value As clNavajoTagAttribute) As Integer Implements IList(Of clNavajoTagAttribute).IndexOf

            Return Me.lisInternal.IndexOf(value)

        End Function

        Public Sub Insert(index As Integer, value As clNavajoTagAttribute) Implements IList(Of clNavajoTagAttribute).Insert

            ' Later items shift up by one before eAttributeAdded fires: inserting x at 0 into [a,
            ' b] gives [x, a, b] before listeners run.
            Me.lisInternal.Insert(index, value)
            Me.OnAttributeAdding(value)

        End Sub

        Default Public Property Item(index As Integer) As clNavajoTagAttribute Implements IList(Of clNavajoTagAttribute).Item
            Get
                Return Me.lisInternal(index)
            End Get
            Set(value As clNavajoTagAttribute)
                ' Replacing an item raises neither event, so listeners see no change.
                Me.lisInternal(index) = value
            End Set
        End Property

        Public Sub RemoveAt(index As Integer) Implements IList(Of clNavajoTagAttribute).RemoveAt

            ' The element at the given index is removed and the removed event fires. An out-of-range
            ' index throws from the Item getter before anything is removed.
            Dim cAttribute As clNavajoTagAttribute = Me.Item(index)
            Me.lisInternal.RemoveAt(index)
            Me.OnAttributeRemoving(cAttribute)

        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator

            Return Me.lisInternal.GetEnumerator

        End Function

#End Region

    End Class
End Namespace
