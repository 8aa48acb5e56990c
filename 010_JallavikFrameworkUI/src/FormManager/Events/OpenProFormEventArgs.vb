#Region " Imports "

Imports System.Collections.Generic
Imports System.Windows.Forms
#End Region

Namespace FormManager.Events


  ' ----------------------------------------------------
  ' .NET Class - OpenProFormEventArgs
  ' ----------------------------------------------------
  ''' <summary>
  ''' EventArgs container for OpenProForm events.
  ''' </summary>
  Public Class OpenProFormEventArgs : Inherits OpenDocFormEventArgs

#Region " Constructors - Destructors "


    ''' <summary>
    ''' These overloads mirror OpenDocFormEventArgs and all chain to the four-argument constructor.
    ''' ObjectParent defaults to String.Empty and ObjectGUID to Guid.Empty.
    ''' </summary>
    Public Sub New(ByVal sObjectNEW As String)
      Me.New(sObjectNEW, String.Empty, System.Guid.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As System.Collections.Generic.Dictionary(Of String, Object))
      Me.New(sObjectNEW, String.Empty, System.Guid.Empty, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid)
      Me.New(sObjectNEW, String.Empty, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
      Me.New(sObjectNEW, String.Empty, gObjectGUIDNEW, dicParaNEW)
    End Sub


    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
      Me.New(sObjectNEW, sObjectParentNEW, System.Guid.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid)
      Me.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
      MyBase.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, dicParaNEW)
      ' FormResult starts as None until the opened form reports an outcome.
      Me.iFormResult = DialogResult.None
    End Sub

    ''' <summary>
    ''' Constructs a new instance of OpenProFormEventArgs based on another instance.
    ''' </summary>
    ''' <param name="cOriginal">The original instance to construct this new instance from.</param>
    Public Sub New(ByVal cOriginal As OpenDocFormEventArgs)
      ' A plain OpenDocFormEventArgs has no FormResult, so this path starts the copy at None.
      Me.New(cOriginal, cOriginal.ObjectGUID)
    End Sub

    ''' <summary>
    ''' Constructs a new instance of OpenProFormEventArgs based on another instance.
    ''' </summary>
    ''' <param name="cOriginal">The original instance to construct this new instance from.</param>
    Public Sub New(ByVal cOriginal As OpenProFormEventArgs)
      ' Overload choice is made at compile time. An argument typed as OpenProFormEventArgs carries
      ' its FormResult over. The same object typed as OpenDocFormEventArgs goes through the other
      ' overload and resets the result to None.
      Me.New(cOriginal, cOriginal.ObjectGUID)
    End Sub

    ''' <summary>
    ''' Constructs a new instance of OpenProFormEventArgs based on another instance.
    ''' </summary>
    ''' <param name="cOriginal">The original instance to construct this new instance from.</param>
    ''' <param name="gObjectGUIDNEW">The object GUID to use for this new instance.</param>
    Public Sub New(ByVal cOriginal As OpenDocFormEventArgs, ByVal gObjectGUIDNEW As Guid)
      ' The base copy takes its own copies of the parameters dictionary and the exclusion list
      ' and resets Description.
      MyBase.New(cOriginal, gObjectGUIDNEW)

      'Create new instances for stuff
      Me.iFormResult = DialogResult.None
    End Sub

    ''' <summary>
    ''' Constructs a new instance of OpenProFormEventArgs based on another instance.
    ''' </summary>
    ''' <param name="cOriginal">The original instance to construct this new instance from.</param>
    ''' <param name="gObjectGUIDNEW">The object GUID to use for this new instance.</param>
    Public Sub New(ByVal cOriginal As OpenProFormEventArgs, ByVal gObjectGUIDNEW As Guid)
      MyBase.New(cOriginal, gObjectGUIDNEW)

      'Create new instances for stuff
      Me.iFormResult = cOriginal.FormResult
    End Sub

#End Region

#Region " Properties "

    Private iFormResult As DialogResult
    Public Overridable Property FormResult() As DialogResult
      Get
        Return iFormResult
      End Get
      Set(ByVal value As DialogResult)
        ' Any DialogResult value is stored without a check.
        iFormResult = value
      End Set
    End Property

#End Region

  End Class
  ' OpenProFormEventArgs

End Namespace
