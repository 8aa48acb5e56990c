' Declares the delegate signature used to handle copy-entity events.
Namespace Jallavik.Framework.Data.Entities.Events


   Public Delegate Sub SupportEditCopyEntityDelegate(ByVal sender As Object, ByVal args As SupportEditCopyEntityEventArgs)


End Namespace
