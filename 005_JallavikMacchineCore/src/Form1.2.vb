Imports Jallavik.Framework.UI

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
