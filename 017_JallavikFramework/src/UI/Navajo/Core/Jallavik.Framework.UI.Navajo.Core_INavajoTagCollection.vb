' Non-generic list of tags and text with events for added or removed tags and appended text, plus
' Append.
Option Strict On
Imports System.Collections

Namespace Jallavik.Framework.UI.Navajo.Core

  Public Interface INavajoTagCollection
    Inherits IList

    Event eTagAdded As EventHandler(Of EventArgs(Of INavajoTag))
    Event eTagRemoved As EventHandler(Of EventArgs(Of INavajoTag))
    Event eTextAppended As EventHandler(Of EventArgs(Of String))

    Function Append(ByVal value As Object, ByVal iStringContent As enStringContent) As Integer

  End Interface
End Namespace
