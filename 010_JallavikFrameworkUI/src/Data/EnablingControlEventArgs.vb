' Event data for a change to a control's enabled state: an optional field name, the proposed
' Boolean value, and a Managed flag that starts False and can be set by whoever receives the
' arguments.
Namespace Data

Public Class EnablingControlEventArgs
  Inherits EventArgs

  Private boManaged As Boolean = False
  Public Overridable Property Managed() As Boolean
    Get
      Return boManaged
    End Get
    Set(ByVal newValue As Boolean)
      boManaged = newValue
    End Set
  End Property

  Private sFieldName As String
  Public Overridable Property FieldName() As String
    Get
      Return sFieldName
    End Get
    Protected Friend Set(ByVal newValue As String)
      sFieldName = newValue
    End Set
  End Property

  Private boNewValue As Boolean
  Public Overridable Property NewValue() As Boolean
    Get
      Return boNewValue
    End Get
    Set(ByVal value As Boolean)
      boNewValue = value
    End Set
  End Property

  Public Sub New(ByVal boNewValueNEW As Boolean)
    ' Without a field name, FieldName is set to an empty string rather than left Nothing.
    Me.New(String.Empty, boNewValueNEW)
  End Sub
  Public Sub New(ByVal sFieldNameNEW As String, ByVal boNewValueNEW As Boolean)
    Me.sFieldName = sFieldNameNEW
    Me.boNewValue = boNewValueNEW
  End Sub

End Class

End Namespace
