' Gives the toolbar item an ExecuteUICommand event and two protected raisers that report whether a
' command was handled. Subscribers are kept in the control's Events list under the key
' "ExecuteUICommand", and every accessor and raiser uses that same key. A caller passes either a
' command name and value or a ready args object. The raiser fires the event and returns True only
' when at least one handler exists and Cancel ends up False.
Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu

Namespace UI.Bars
''' <summary>
''' Toolbar item hosting a two-row table (signature, job role), each with a text box and a "..."
''' button (the table, its events and FirmaChanged/MansioneChanged stand in ucTecnicoMansioneToolStripItem.Panel.vb);
''' this part lets a host that knows the item as an ISupportContextMenuClick receive ExecuteUICommand.
''' </summary>
Partial Public Class ucTecnicoMansioneToolStripItem
	Inherits ToolStripControlHost
	Implements ISupportContextMenuClick

#Region "Command Events"

	''' <summary>
	''' Handled is the negation of Cancel after all handlers have run, so the last handler to write
	''' Cancel decides. For example, if two handlers are subscribed and the second sets Cancel to
	''' True, the result is False.
	''' </summary>
	Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
		Dim bHandled As Boolean = False

		If Me.Events("ExecuteUICommand") IsNot Nothing Then
			Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
			RaiseEvent ExecuteUICommand(sender, e)
			bHandled = Not e.Cancel
		End If

		Return bHandled
	End Function

	Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim bHandled As Boolean = False

		' If args are Nothing, the result is False without raising the event.
		If Me.Events("ExecuteUICommand") IsNot Nothing AndAlso e IsNot Nothing Then
			RaiseEvent ExecuteUICommand(sender, e)
			bHandled = Not e.Cancel
		End If

		Return bHandled
	End Function

	Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
		AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			Dim handler = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If handler Is Nothing Then
				Me.Events.AddHandler("ExecuteUICommand", value)
			Else
				' Delegates are immutable, so the combined delegate must be stored back under the
				' key.
				Me.Events("ExecuteUICommand") = System.Delegate.Combine(handler, value)
			End If
		End AddHandler

		RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			Dim handler = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If handler Is Nothing Then
				Me.Events.RemoveHandler("ExecuteUICommand", value)
			Else
				' Removing the last handler leaves Nothing stored, so both raisers then return
				' False.
				Me.Events("ExecuteUICommand") = System.Delegate.Remove(handler, value)
			End If
		End RemoveHandler

		RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
			Dim handler = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If handler IsNot Nothing Then
				' The local copy keeps the invocation list fixed even if handlers unsubscribe
				' during this call.
				handler(sender, e)
			End If
		End RaiseEvent
	End Event

#End Region

End Class

End Namespace
