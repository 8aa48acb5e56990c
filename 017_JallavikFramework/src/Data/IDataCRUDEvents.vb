' Contract for data objects that signal their create, sync and update steps through events and
' Boolean hooks, so callers can watch or veto each step.
Imports System.ComponentModel


Namespace Jallavik.Framework.Data

#Region " DELEGATES "

    Public Interface IDataCRUDEvents

#Region " EVENTS "

        ''' <summary>
        ''' All but eIsModiChanged pass a System.ComponentModel CancelEventArgs, whose Cancel flag
        ''' lets a handler veto the step.
        ''' </summary>
        Event eSyncExternal As EventHandler(Of CancelEventArgs)
        Event eBeforeNewItem As EventHandler(Of CancelEventArgs)
        Event eBeforeSync As EventHandler(Of CancelEventArgs)
        Event eBeforeUpdate As EventHandler(Of CancelEventArgs)
        Event eIsModiChanged As EventHandler(Of EventArgs)


#End Region

#Region " OVERRIDABLE "

        Function OnSyncExternal() As Boolean
        Function OnBeforeNewItem() As Boolean
        Function OnNewItem() As Boolean
        Function OnBeforeSync() As Boolean
        Function OnSync() As Boolean
        Function OnBeforeUpdate() As Boolean
        Function OnUpdate() As Boolean
        Sub OnIsModiChanged()

#End Region

    End Interface

#End Region

End Namespace
