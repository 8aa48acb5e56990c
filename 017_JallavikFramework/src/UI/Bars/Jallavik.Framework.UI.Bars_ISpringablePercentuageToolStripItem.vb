' Extends the springable tool strip item contract with a Byte SpringPercentuage property.
Namespace Jallavik.Framework.UI.Bars
  Public Interface ISpringablePercentuageToolStripItem
    Inherits ISpringableToolStripItem

    Property SpringPercentuage() As Byte

  End Interface
End Namespace
