#Region " Imports "

Imports System.Collections.Generic
#End Region

Namespace FormManager.Events

  ' ----------------------------------------------------
  ' .NET Class - OpenDocFormEventArgs
  ' ----------------------------------------------------
  ''' <summary>
  ''' EventArgs container for c_OpenDocForm events.
  ''' </summary>
  Public Class OpenDocFormEventArgs : Inherits OpenFormEventArgs

#Region " Constructors - Destructors "


    ''' <summary>
    ''' When no GUID is given, ObjectGUID is Guid.Empty. Every overload chains to the four-argument
    ''' constructor, and ObjectParent defaults to String.Empty.
    ''' </summary>
    Public Sub New(ByVal sObjectNEW As String)
      Me.New(sObjectNEW, string.Empty, System.Guid.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As System.Collections.Generic.Dictionary(Of String, Object))
      Me.New(sObjectNEW, String.Empty, System.Guid.Empty, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid)
      Me.New(sObjectNEW, String.Empty, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As System.Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
      Me.New(sObjectNEW, String.Empty, gObjectGUIDNEW, dicParaNEW)
    End Sub


    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
      Me.New(sObjectNEW, sObjectParentNEW, System.Guid.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As System.Guid)
      Me.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, Nothing)
    End Sub

    ''' <summary>
    ''' The base constructor stores dicParaNEW by reference before the GUID is set.
    ''' </summary>
    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As System.Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
      MyBase.New(sObjectNEW, sObjectParentNEW, dicParaNEW)
      Me.gObjectGUID = gObjectGUIDNEW
    End Sub

    ''' <summary>
    ''' Constructs a new instance of OpenDocFormEventArgs based on another instance.
    ''' </summary>
    ''' <param name="cOriginal">The original instance to construct this new instance from.</param>
    Public Sub New(ByVal cOriginal As OpenDocFormEventArgs)
      ' The copy keeps the GUID of cOriginal.
      Me.New(cOriginal, cOriginal.ObjectGUID)
    End Sub

    ''' <summary>
    ''' Constructs a new instance of OpenDocFormEventArgs based on another instance.
    ''' </summary>
    ''' <param name="cOriginal">The original instance to construct this new instance from.</param>
    ''' <param name="gObjectGUIDNEW">The object GUID to use for this new instance.</param>
    Public Sub New(ByVal cOriginal As OpenDocFormEventArgs, ByVal gObjectGUIDNEW As Guid)
      ' The base copy takes its own copies of the parameters dictionary and the exclusion list
      ' and resets Description. Only the GUID is replaced here.
      MyBase.New(cOriginal)

      'Create new instances for stuff
      Me.gObjectGUID = gObjectGUIDNEW
    End Sub


#End Region

#Region " Properties "

    Private gObjectGUID As Guid
    ''' <summary>
    ''' The unique identifier (guid) of the object entity to open a new formnode for (optional).
    ''' </summary>
    Public Overridable Property ObjectGUID() As System.Guid
      Get
        Return gObjectGUID
      End Get
      Protected Set(ByVal value As System.Guid)
        ' The setter is Protected, so after construction only subclasses can change the GUID.
        gObjectGUID = value
      End Set
    End Property

#End Region

  End Class
  ' OpenDocFormEventArgs

End Namespace
