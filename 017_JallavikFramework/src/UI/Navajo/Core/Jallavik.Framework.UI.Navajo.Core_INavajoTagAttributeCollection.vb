' Typed list of clNavajoTagAttribute that also raises events when attributes are added or removed.
Option Strict On

Namespace Jallavik.Framework.UI.Navajo.Core
  Public Interface INavajoTagAttributeCollection
    Inherits IList(Of clNavajoTagAttribute)

    Event eAttributeAdded As EventHandler(Of EventArgs(Of clNavajoTagAttribute))
    Event eAttributeRemoved As EventHandler(Of EventArgs(Of clNavajoTagAttribute))

  End Interface
End Namespace
