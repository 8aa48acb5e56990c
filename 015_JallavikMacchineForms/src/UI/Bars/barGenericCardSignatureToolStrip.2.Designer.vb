Namespace UI.Bars
  Partial Public Class barGenericCardSignatureToolStrip
    Inherits ToolStrip

  End Class
End Namespace
