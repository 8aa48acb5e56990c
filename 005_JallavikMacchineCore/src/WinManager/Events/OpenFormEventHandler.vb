Imports Jallavik.Framework

Namespace WinManager.Events
    ''' <summary>
    ''' Represents the method that will handle the OpenForm event.
    ''' </summary>
    Public Delegate Sub OpenFormEventHandler(Of TEventArgs As Global.Jallavik.Framework.UI.FormManager.Events.OpenFormEventArgs)(ByVal sender As Object, ByVal e As TEventArgs)
End Namespace
