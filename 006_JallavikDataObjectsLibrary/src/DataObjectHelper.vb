Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces

''' <summary>
''' Runs the companions of a data object around its Fill, Update and Execute. Each companion hands the delegate
''' it wants called for the command (Nothing for none); they are called in ascending Order of the hook name, all
''' with the same DataObjectEventArgs. A Before hook returns False when a companion set Cancel: the data object
''' then skips its own work.
''' </summary>
Public NotInheritable Class DataObjectHelper

    Public Shared Function BeforeFill(obj As IDataObject, ds As DataSet, command As DataObjectCommand) As Boolean
        Return priRun("BeforeFill", obj, ds, command, Function(c) c.BeforeFillDelegate(command))
    End Function

    Public Shared Function BeforeUpdate(obj As IDataObject, ds As DataSet, command As DataObjectCommand) As Boolean
        Return priRun("BeforeUpdate", obj, ds, command, Function(c) c.BeforeUpdateDelegate(command))
    End Function

    Public Shared Function BeforeExecute(obj As IDataObject, ds As DataSet, command As DataObjectCommand) As Boolean
        Return priRun("BeforeExecute", obj, ds, command, Function(c) c.BeforeExecuteDelegate(command))
    End Function

    Public Shared Function AfterFill(obj As IDataObject, ds As DataSet, command As DataObjectCommand) As Boolean
        Return priRun("AfterFill", obj, ds, command, Function(c) c.AfterFillDelegate(command))
    End Function

    Public Shared Function AfterUpdate(obj As IDataObject, ds As DataSet, command As DataObjectCommand) As Boolean
        Return priRun("AfterUpdate", obj, ds, command, Function(c) c.AfterUpdateDelegate(command))
    End Function

    Public Shared Function AfterExecute(obj As IDataObject, ds As DataSet, command As DataObjectCommand) As Boolean
        Return priRun("AfterExecute", obj, ds, command, Function(c) c.AfterExecuteDelegate(command))
    End Function

    Private Shared Function priRun(sDelegateName As String, obj As IDataObject, ds As DataSet, command As DataObjectCommand,
                                   getDelegate As Func(Of IDataObjectCompanion, DataObjectEventHandler(Of DataObjectEventArgs))) As Boolean
        If obj Is Nothing OrElse obj.Companions Is Nothing OrElse obj.Companions.Count = 0 Then Return True

        Dim e As New DataObjectEventArgs(ds, command, obj.Table)
        ' OrderBy is stable: companions of the same order run in the order they were added
        Dim lisOrdered As List(Of IDataObjectCompanion) = obj.Companions.OrderBy(Function(c) c.Order(sDelegateName)).ToList

        For Each companion As IDataObjectCompanion In lisOrdered
            If e.Cancel Then Exit For
            Dim handler As DataObjectEventHandler(Of DataObjectEventArgs) = getDelegate(companion)
            If handler IsNot Nothing Then handler.Invoke(obj, e)
        Next

        Return Not e.Cancel
    End Function

End Class
