' Event handler shape whose sender is typed as the non-generic IDataObject.
Imports Jallavik.DataObjects.Library.Interfaces

Namespace Events

    Public Delegate Sub DataObjectEventHandler(Of TEventArgs As EventArgs)(sender As IDataObject, e As TEventArgs)

End Namespace
