#Region " Imports "

Imports System.Collections.Generic
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Menu
#End Region

Namespace FormManager.Events

  ' ----------------------------------------------------
  ' .NET Class - OpenToolsFormEventArgs
  ' ----------------------------------------------------
  ''' <summary>
  ''' EventArgs container for c_OpenToolsForm events.
  ''' </summary>
  Public Class OpenToolsFormEventArgs : Inherits OpenFormEventArgs

#Region " Constructors - Destructors "

    ''' <summary>
    ''' Master comes first in every overload and is stored as given; Nothing is not rejected.
    ''' </summary>
    Public Sub New(ByVal frmMasterNEW As ISupportContextMenuClick, ByVal sObjectNEW As String)
      Me.New(frmMasterNEW, sObjectNEW, String.Empty, Nothing)
    End Sub

    Public Sub New(ByVal frmMasterNEW As ISupportContextMenuClick, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
      Me.New(frmMasterNEW, sObjectNEW, sObjectParentNEW, Nothing)
    End Sub

    Public Sub New(ByVal frmMasterNEW As ISupportContextMenuClick, ByVal sObjectNEW As String, ByVal dicParaNEW As System.Collections.Generic.Dictionary(Of String, Object))
      Me.New(frmMasterNEW, sObjectNEW, String.Empty, dicParaNEW)
    End Sub

    Public Sub New(ByVal frmMasterNEW As ISupportContextMenuClick, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal dicParaNEW As System.Collections.Generic.Dictionary(Of String, Object))
      MyBase.New(sObjectNEW, sObjectParentNEW, dicParaNEW)

      'Create new instances for stuff
      Me.frmMaster = frmMasterNEW
      ' Defaults are dock state Unknown, proportion 0 and alignment Left. They remain in effect
      ' until the caller sets the Optional properties.
      Me.iOptionalDockState = DockState.Unknown
      Me.dbOptionalAlignmentProportion = 0
      Me.iOptionalAlignment = DockAlignment.Left
    End Sub

#End Region

#Region " Properties "

    Private frmMaster As Jallavik.Framework.UI.Menu.ISupportContextMenuClick
    ''' <summary>
    ''' The master form that references the context menu to prevent unnecessary calls.
    ''' </summary>
    Public Overridable Property Master() As Jallavik.Framework.UI.Menu.ISupportContextMenuClick
      Get
        Return frmMaster
      End Get
      Protected Set(ByVal value As Jallavik.Framework.UI.Menu.ISupportContextMenuClick)
        ' The setter is Protected, so Master is fixed after construction for outside callers.
        frmMaster = value
      End Set
    End Property

    ''' <summary>
    ''' The optional fixed dock for the form to open when using a Tools UI Command.
    ''' </summary>
    Private iOptionalDockState As DockState
    Public Overridable Property OptionalDockState() As Jallavik.Framework.UI.DockingSuite.Docking.DockState
      Get
        Return iOptionalDockState
      End Get
      Set(ByVal value As Jallavik.Framework.UI.DockingSuite.Docking.DockState)
        ' Any DockState value is accepted without a check.
        iOptionalDockState = value
      End Set
    End Property

    ''' <summary>
    ''' The optional alignment proportion for when the form opens.
    ''' </summary>
    Private dbOptionalAlignmentProportion As Double
    Public Overridable Property OptionalAlignmentProportion() As Double
      Get
        Return dbOptionalAlignmentProportion
      End Get
      Set(ByVal value As Double)
        ' No range check is made; negative, zero or NaN values are stored as given.
        dbOptionalAlignmentProportion = value
      End Set
    End Property

    ''' <summary>
    ''' The optional alignment direction for when the form opens.
    ''' </summary>
    Private iOptionalAlignment As Jallavik.Framework.UI.DockingSuite.Docking.DockAlignment
    Public Overridable Property OptionalAlignment() As Jallavik.Framework.UI.DockingSuite.Docking.DockAlignment
      Get
        Return iOptionalAlignment
      End Get
      Set(ByVal value As Jallavik.Framework.UI.DockingSuite.Docking.DockAlignment)
        iOptionalAlignment = value
      End Set
    End Property

#End Region

  End Class
  ' OpenToolsFormEventArgs

End Namespace
