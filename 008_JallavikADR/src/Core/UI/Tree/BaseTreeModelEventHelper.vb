Namespace Core.UI.Tree
  Namespace Events
    ''' <summary>
    ''' Delegato per gestire gli eventi di risposta/popolamento/gestione del 'TreeModel' associato ai 'BaseNode'.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Delegate Sub BaseTreeModelCancelEventHandler(Of TCancelEventArgs As BaseTreeModelDataCancelEventArgs)(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As TCancelEventArgs)
    ''' <summary>
    ''' Delegato per gestire gli eventi di un controllo DerivedFromInteractive
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Delegate Sub NodeControlCancelEventHandler(Of TCancelEventArgs As TreePathCancelEventArgs)(ByVal sender As Aga.Controls.Tree.NodeControls.InteractiveControl, ByVal e As TCancelEventArgs)
  End Namespace
End Namespace
