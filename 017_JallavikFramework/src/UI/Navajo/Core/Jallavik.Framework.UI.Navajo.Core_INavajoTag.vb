' Tag node contract: name, attribute collection, StringBuilder source, settable parent tag and
' read-only level.
Option Strict On
Imports System.ComponentModel
Imports System.Text

Namespace Jallavik.Framework.UI.Navajo.Core
  Public Interface INavajoTag
    ReadOnly Property Name() As String
    ReadOnly Property Attributes() As clNavajoTagAttributeCollection
    ReadOnly Property Source() As StringBuilder
    Property ParentTag() As INavajoTag
    ReadOnly Property Level() As Integer
  End Interface
End Namespace
