' Keeps an ordered list of mixed entries (child tags, strings of markup or text, and dynamic value
' provider delegates) and reports changes through three events held in a lazily created
' EventHandlerList. Add and Insert store the entry first. For a tag they then raise eTagAdded; for
' a delegate they run it to get text and raise eTextAppended with that text. Append stores a
' string and raises eTextAppended. Removal raises eTagRemoved only for tags, while Clear, the
' constructors, AddRange without events and the protected indexer setter change the list silently.
' Every raise first checks that the handler list exists and holds a handler for that key, so
' raising never creates the list.
#Region " Imports "

Imports System.ComponentModel
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Core.Events

#End Region

Namespace Navajo.Core
    Public Class clNavajoTagCollection : Implements INavajoTagCollection

#Region " Declarations "

        ''' <summary>
        ''' Holds every entry in insertion order with no type restriction, so strings, tags,
        ''' delegates and, through AddRange or the constructor, any other object can sit side by
        ''' side.
        ''' </summary>
        Private ReadOnly lisInternal As List(Of Object)
        ''' <summary>
        ''' Stays Nothing until Events is first read, which happens on the first handler
        ''' subscription; the On methods test it to tell whether anything has ever subscribed.
        ''' </summary>
        Private cEvents As EventHandlerList

#End Region

#Region " Events "

        ''' <summary>
        ''' Handlers are stored in the shared handler list under the key "eTagAdded". The first
        ''' subscriber goes through EventHandlerList.AddHandler and later ones are combined into the
        ''' stored delegate, so handlers run in subscription order.
        ''' </summary>
        Public Custom Event eTagAdded As System.EventHandler(Of EventArgs(Of INavajoTag)) Implements Interfaces.INavajoTagCollection.eTagAdded
            AddHandler(ByVal value As System.EventHandler(Of EventArgs(Of INavajoTag)))
                Dim handler As System.EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagAdded"), System.EventHandler(Of EventArgs(Of INavajoTag)))
                If handler Is Nothing Then
                    Events.AddHandler("eTagAdded", value)
                Else
                    Events("eTagAdded") = CType([Delegate].Combine(handler, value), System.EventHandler(Of EventArgs(Of INavajoTag)))
                End If
            End AddHandler

            RemoveHandler(ByVal value As System.EventHandler(Of EventArgs(Of INavajoTag)))
                Dim handler As System.EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagAdded"), System.EventHandler(Of EventArgs(Of INavajoTag)))
                ' With no stored handler there is nothing to detach, so this call leaves the list
                ' unchanged.
                If handler Is Nothing Then
                    Events.RemoveHandler("eTagAdded", value)
                Else
                    Events("eTagAdded") = CType([Delegate].Remove(handler, value), System.EventHandler(Of EventArgs(Of INavajoTag)))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of INavajoTag))
                Dim handler As System.EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagAdded"), System.EventHandler(Of EventArgs(Of INavajoTag)))
                ' Reading Events here would create the handler list if needed; the On methods
                ' avoid that by checking cEvents before raising.
                If handler IsNot Nothing Then handler.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Same storage pattern as eTagAdded, under the key "eTagRemoved"; it is raised after the
        ''' tag has already left the list.
        ''' </summary>
        Public Custom Event eTagRemoved As System.EventHandler(Of EventArgs(Of INavajoTag)) Implements Interfaces.INavajoTagCollection.eTagRemoved
            AddHandler(ByVal value As System.EventHandler(Of EventArgs(Of INavajoTag)))
                Dim handler As System.EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagRemoved"), System.EventHandler(Of EventArgs(Of INavajoTag)))
                If handler Is Nothing Then
                    Events.AddHandler("eTagRemoved", value)
                Else
                    Events("eTagRemoved") = CType([Delegate].Combine(handler, value), System.EventHandler(Of EventArgs(Of INavajoTag)))
                End If
            End AddHandler

            RemoveHandler(ByVal value As System.EventHandler(Of EventArgs(Of INavajoTag)))
                Dim handler As System.EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagRemoved"), System.EventHandler(Of EventArgs(Of INavajoTag)))
                If handler Is Nothing Then
                    Events.RemoveHandler("eTagRemoved", value)
                Else
                    Events("eTagRemoved") = CType([Delegate].Remove(handler, value), System.EventHandler(Of EventArgs(Of INavajoTag)))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of INavajoTag))
                Dim handler As System.EventHandler(Of EventArgs(Of INavajoTag)) = CType(Events("eTagRemoved"), System.EventHandler(Of EventArgs(Of INavajoTag)))
                If handler IsNot Nothing Then handler.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Same pattern under the key "eTextAppended"; it carries the stored string, either from
        ''' Append or as produced by a dynamic value provider.
        ''' </summary>
        Public Custom Event eTextAppended As System.EventHandler(Of EventArgs(Of String)) Implements Interfaces.INavajoTagCollection.eTextAppended
            AddHandler(ByVal value As System.EventHandler(Of EventArgs(Of String)))
                Dim handler As System.EventHandler(Of EventArgs(Of String)) = CType(Events("eTextAppended"), System.EventHandler(Of EventArgs(Of String)))
                If handler Is Nothing Then
                    Events.AddHandler("eTextAppended", value)
                Else
                    Events("eTextAppended") = CType([Delegate].Combine(handler, value), System.EventHandler(Of EventArgs(Of String)))
                End If
            End AddHandler

            RemoveHandler(ByVal value As System.EventHandler(Of EventArgs(Of String)))
                Dim handler As System.EventHandler(Of EventArgs(Of String)) = CType(Events("eTextAppended"), System.EventHandler(Of EventArgs(Of String)))
                If handler Is Nothing Then
                    Events.RemoveHandler("eTextAppended", value)
                Else
                    Events("eTextAppended") = CType([Delegate].Remove(handler, value), System.EventHandler(Of EventArgs(Of String)))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of String))
                Dim handler As System.EventHandler(Of EventArgs(Of String)) = CType(Events("eTextAppended"), System.EventHandler(Of EventArgs(Of String)))
                If handler IsNot Nothing Then handler.Invoke(sender, e)
            End RaiseEvent
        End Event

        Protected ReadOnly Property Events() As EventHandlerList
            Get
                If cEvents Is Nothing Then cEvents = New EventHandlerList
                Return cEvents
            End Get
        End Property

        ''' <summary>
        ''' Called after the tag is already in the list, so handlers see it in place. The cEvents
        ''' check keeps a collection that never had a subscriber from allocating a handler list.
        ''' </summary>
        Protected Overridable Sub OnTagAdding(ByVal cTag As INavajoTag)
            If cEvents IsNot Nothing AndAlso Events("eTagAdded") IsNot Nothing Then
                Dim e As New Jallavik.Framework.EventArgs(Of INavajoTag)(cTag)
                RaiseEvent eTagAdded(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Called after the tag has left the list; removal through Clear never comes here.
        ''' </summary>
        Protected Overridable Sub OnTagRemoving(ByVal cTag As INavajoTag)
            If cEvents IsNot Nothing AndAlso Events("eTagRemoved") IsNot Nothing Then
                Dim e As New Jallavik.Framework.EventArgs(Of INavajoTag)(cTag)
                RaiseEvent eTagRemoved(Me, e)
            End If
        End Sub

        Protected Overridable Sub OnTextAppending(ByVal sText As String)
            If cEvents IsNot Nothing AndAlso Events("eTextAppended") IsNot Nothing Then
                Dim e As New EventArgs(Of String)(sText)
                RaiseEvent eTextAppended(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' The provider delegate runs only when something listens to eTextAppended. It receives
        ''' Nothing as sender and an argument whose Value starts empty, and its result is read back
        ''' from e.Value. A null or empty result raises nothing. The list keeps the delegate itself,
        ''' not the text it produced.
        ''' </summary>
        Protected Overridable Sub OnDynamicAppending(ByVal dele As DynamicValueProviderEventHandler)
            If cEvents IsNot Nothing AndAlso Events("eTextAppended") IsNot Nothing Then
                Dim e As New EventArgs(Of String)(String.Empty)
                dele.Invoke(Nothing, e)

                If Not String.IsNullOrEmpty(e.Value) Then
                    RaiseEvent eTextAppended(Me, e)
                End If
            End If
        End Sub

#End Region

#Region " Collection Implementation and Inherited Members "

#Region " Explicit Interface Implementations "

        ''' <summary>
        ''' Copies the raw entries in list order into the target array, starting at index.
        ''' </summary>
        Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            lisInternal.CopyTo(array, index)
        End Sub

        ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return lisInternal.Count
            End Get
        End Property

        ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property

        ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Hands out the inner list's root for callers to lock on; the collection does no
                ' locking itself, which IsSynchronized reports as False.
                Return DirectCast(lisInternal, System.Collections.ICollection).SyncRoot
            End Get
        End Property

        ''' <summary>
        ''' Enumerates raw entries, so callers see strings, tags and delegates alike and must test
        ''' each one's type.
        ''' </summary>
        Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return lisInternal.GetEnumerator
        End Function

        ''' <summary>
        ''' The value is stored before any event runs, and Count - 1 is then its index; for example,
        ''' adding to a list of 3 entries returns 3. Values that are neither tags nor delegates are
        ''' stored with no event.
        ''' </summary>
        Function Add(ByVal value As Object) As Integer Implements System.Collections.IList.Add
            lisInternal.Add(value)
            If TypeOf value Is INavajoTag Then
                OnTagAdding(value)
            End If
            If TypeOf value Is DynamicValueProviderEventHandler Then
                OnDynamicAppending(value)
            End If

            Return Count - 1
        End Function

        ''' <summary>
        ''' The stored entry is always a String rather than the original object, and eTextAppended
        ''' receives that same string.
        ''' </summary>
        Function Append(ByVal value As Object, Optional ByVal iStringContent As enStringContent = enStringContent.Clean) As Integer Implements INavajoTagCollection.Append
            Dim sString As String
            ' Dirty values are encoded before newlines become <br>, so the inserted tags stay
            ' markup. For example, "a<b", CRLF, "c" is stored as "a&lt;b<br>c". Only the full
            ' Environment.NewLine pair is replaced, so a lone line feed stays as it is. Clean
            ' values are stored through ToString unchanged, so a Nothing value fails here.
            If iStringContent = Core.Enums.enStringContent.Dirty Then
                sString = System.Web.HttpUtility.HtmlEncode(value)
            Else
                sString = value.ToString
            End If
            'Encoded text shows its newlines on the page as <br> tags.
            If iStringContent = Enums.enStringContent.Dirty Then If sString.Contains(Environment.NewLine) Then sString = sString.Replace(Environment.NewLine, "<br>")
            lisInternal.Add(sString)
            OnTextAppending(sString)

            Return Count - 1
        End Function

        ''' <summary>
        ''' AppendLine and AppendRow pass Clean so their tags are stored as markup instead of being
        ''' encoded into visible text.
        ''' </summary>
        Public Function AppendLine() As Integer Implements INavajoTagCollection.AppendLine
            Return Me.Append("<br>", Core.Enums.enStringContent.Clean)
        End Function

        Public Function AppendRow() As Integer Implements INavajoTagCollection.AppendRow
            Return Me.Append("<hr></hr>", Core.Enums.enStringContent.Clean)
        End Function

        ''' <summary>
        ''' Only tag entries are touched here; strings and delegates are dropped with no event.
        ''' </summary>
        Sub Clear() Implements System.Collections.IList.Clear
            If lisInternal.Count > 0 Then
                'update State only if this instance contains children
                For Each o As Object In lisInternal
                    If o IsNot Nothing AndAlso TypeOf o Is INavajoTag Then
                        DirectCast(o, INavajoTag).ParentTag = Nothing 'do not use its property as we do not want to raise TagRemoving events for the children
                    End If
                Next

                lisInternal.Clear()
            End If
        End Sub

        ''' <summary>
        ''' Compares with Equals, so an equal string matches even when it is a different instance.
        ''' </summary>
        Function Contains(ByVal value As Object) As Boolean Implements System.Collections.IList.Contains
            Return lisInternal.Contains(value)
        End Function

        Function IndexOf(ByVal value As Object) As Integer Implements System.Collections.IList.IndexOf
            Return lisInternal.IndexOf(value)
        End Function

        ''' <summary>
        ''' Mirrors Add at a chosen position. The index must be 0 to Count, as List.Insert requires,
        ''' and the events run only after the insert succeeds.
        ''' </summary>
        Sub Insert(ByVal index As Integer, ByVal value As Object) Implements System.Collections.IList.Insert
            lisInternal.Insert(index, value)
            If TypeOf value Is INavajoTag Then
                OnTagAdding(value)
            End If
            If TypeOf value Is DynamicValueProviderEventHandler Then
                OnDynamicAppending(value)
            End If
        End Sub

        ReadOnly Property IsFixedSize() As Boolean Implements System.Collections.IList.IsFixedSize
            Get
                Return False
            End Get
        End Property

        ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.IList.IsReadOnly
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The setter is protected and replaces an entry directly, with no events and no change to
        ''' any tag's ParentTag.
        ''' </summary>
        Default Property Item(ByVal index As Integer) As Object Implements System.Collections.IList.Item
            Get
                Return lisInternal(index)
            End Get
            Protected Set(ByVal value As Object)
                lisInternal(index) = value
            End Set
        End Property

        ''' <summary>
        ''' List.Remove drops only the first equal entry and reports whether it found one, so
        ''' eTagRemoved is raised only when a tag was actually removed.
        ''' </summary>
        Public Sub Remove(ByVal value As Object) Implements System.Collections.IList.Remove
            If lisInternal.Remove(value) AndAlso TypeOf value Is INavajoTag Then OnTagRemoving(value)
        End Sub

        Sub RemoveAt(ByVal index As Integer) Implements System.Collections.IList.RemoveAt
            ' Removes the entry at index, not the first equal one; a removed tag still raises
            ' eTagRemoved.
            Dim objRemoved As Object = Me.Item(index)
            lisInternal.RemoveAt(index)
            If TypeOf objRemoved Is INavajoTag Then OnTagRemoving(objRemoved)
        End Sub

#End Region

        ''' <summary>
        ''' Entries are routed only when events are requested and a handler list exists, meaning
        ''' something has subscribed at some point. Then tags and delegates go through Add, and
        ''' everything else goes through Append as Clean text. For example, {tag, 5} with a
        ''' subscriber stores the tag and the string "5", but with boTriggerEvents False it stores
        ''' the tag and the Integer 5 with no events. In the routed path a Nothing element reaches
        ''' Append, where ToString fails.
        ''' </summary>
        Public Sub AddRange(ByVal collection As IEnumerable(Of Object), ByVal boTriggerEvents As Boolean) Implements INavajoTagCollection.AddRange
            If boTriggerEvents AndAlso cEvents IsNot Nothing Then
                For Each obj In collection
                    If TypeOf obj Is INavajoTag Or TypeOf obj Is DynamicValueProviderEventHandler Then
                        Me.Add(obj)

                    Else
                        Me.Append(obj, Core.Enums.enStringContent.Clean)
                    End If
                Next

            Else
                lisInternal.AddRange(collection)
            End If
        End Sub

        Public Sub New()
            ' Starts with room for 10 entries; the list still grows past that.
            lisInternal = New List(Of Object)(10)
        End Sub

        ''' <summary>
        ''' Copies the array's entries as they are, without events or string conversion; a Nothing
        ''' array makes the List constructor throw ArgumentNullException.
        ''' </summary>
        Public Sub New(ByVal objItemsNEW As Object())
            lisInternal = New List(Of Object)(objItemsNEW)
        End Sub

#End Region

    End Class
End Namespace
