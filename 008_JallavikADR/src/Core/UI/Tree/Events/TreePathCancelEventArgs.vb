' Cancellable event arguments that carry a TreePath which is fixed at construction and cannot be
' changed afterwards, for tree operations that a handler may veto.
Imports Aga.Controls.Tree

Namespace Core.UI.Tree.Events
  Public Class TreePathCancelEventArgs
    Inherits System.ComponentModel.CancelEventArgs
    '======================================================================================
    Private cPath As TreePath
    '--------------------------------------------------------------------------------
    Public ReadOnly Property Path As TreePath
      Get
        Return cPath
      End Get
    End Property
    '--------------------------------------------------------------------------------
    Public Sub New()
      ' With no path given, TreePath.Empty stands in so that Path is never Nothing on this route.
      Me.New(TreePath.Empty)
    End Sub 'New
    '--------------------------------------------------------------------------------
    Public Sub New(cPathNEW As TreePath)
      cPath = cPathNEW
      ' Starts out not cancelled, so a handler has to set Cancel to veto the operation.
      Cancel = False
    End Sub 'New
    '--------------------------------------------------------------------------------
  End Class 'TreePathCancelEventArgs
  '======================================================================================
End Namespace 'Jallavik.ADR.Core.UI.Tree.Events
