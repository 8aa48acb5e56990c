' Adds an edited field to the cancellable path arguments: the property name is fixed when the
' arguments are built, and the proposed value can still be replaced. NodeRegularTextBox builds
' these from DataPropertyName and the typed text before it changes a node label.
Imports Aga.Controls.Tree
Namespace Core.UI.Tree.Events
  Public Class TreePathEditFieldCancelEventArgs
    Inherits TreePathCancelEventArgs
    '======================================================================================
    Private sPropertyName As String
    ''' <summary>
    ''' This is the proposed new value, which can be Nothing when it was not supplied.
    ''' </summary>
    Private objValue As Object
    '--------------------------------------------------------------------------------
    Public ReadOnly Property PropertyName As String
      Get
        Return sPropertyName
      End Get
    End Property
    '--------------------------------------------------------------------------------
    Public Property Value As Object
      Get
        Return objValue
      End Get
      Set(value As Object)
        ' Value stays writable while PropertyName is read-only, so a handler can overwrite the
        ' value it was given.
        objValue = value
      End Set
    End Property
    '--------------------------------------------------------------------------------
    Public Sub New()
      ' The defaults are an empty path, an empty property name and no value.
      Me.New(TreePath.Empty, String.Empty, Nothing)
    End Sub 'New
    '--------------------------------------------------------------------------------
    Public Sub New(cPathNEW As TreePath, sPropertyNameNEW As String)
      ' Used when only the field is known and no new value has been given yet.
      Me.New(cPathNEW, sPropertyNameNEW, Nothing)
    End Sub 'New
    '--------------------------------------------------------------------------------
    Public Sub New(cPathNEW As TreePath, sPropertyNameNEW As String, objValueNEW As Object)
      MyBase.New(cPathNEW)

      sPropertyName = sPropertyNameNEW
      objValue = objValueNEW
    End Sub 'New
    '--------------------------------------------------------------------------------
  End Class 'TreePathEditFieldCancelEventArgs
  '======================================================================================
End Namespace 'Jallavik.ADR.Core.UI.Tree.Events
