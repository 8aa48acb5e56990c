' Obsolete contract with a write-only default property, indexed by a key, that sets controls'
' text.
Namespace Jallavik.Framework.App
  <Obsolete("Questa interfaccia sarà rimossa nelle versioni future")> _
  Public Interface IAppWinIndication
    Default WriteOnly Property IndicateControlsText(ByVal sKey As String) As String
  End Interface
End Namespace
