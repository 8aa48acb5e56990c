Namespace UI.Bars
  Partial Public Class barGenericTreeNavigationToolStrip
    Inherits ToolStrip

  End Class
End Namespace
