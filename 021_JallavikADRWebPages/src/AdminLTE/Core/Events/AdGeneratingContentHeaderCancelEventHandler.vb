Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Events

Namespace AdminLTE.Core.Events
	''' <summary>
	''' Represents the method that will handle the AdGeneratingContentHeader event.
	''' </summary>
	''' <param name="sender">The source of the event.</param>
	''' <param name="e">An AdGeneratingContentHeaderCancelEventArgs that contains the event data.</param>
	Public Delegate Sub AdGeneratingContentHeaderCancelEventHandler(Of T)(ByVal sender As INavajoTag, ByVal e As AdGeneratingContentHeaderCancelEventArgs(Of T))
End Namespace
