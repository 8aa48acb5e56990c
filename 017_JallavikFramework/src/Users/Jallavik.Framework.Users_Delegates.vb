' Generic event handler delegates whose sender is typed as clUtente instead of Object.
Namespace Jallavik.Framework.Users
  Public Delegate Sub ReLoginEventHandler(Of TEventargs As System.EventArgs)(ByVal sender As clUtente, ByVal e As TEventargs)
  Public Delegate Sub RequestUserAuthorizationEventHandler(Of TEventArgs As System.EventArgs)(ByVal sender As clUtente, ByVal e As TEventArgs)
End Namespace
