' Carries a request to open a form node for an object together with a search filter, on top of the
' object, parent, parameter and description state held by OpenFormEventArgs. Every shorter
' constructor funnels into the four-argument one, filling a missing parent or filter with
' String.Empty and missing parameters with Nothing, which the base turns into an empty dictionary
' on first read of Parameters.
#Region " Imports "

Imports System.Collections.Generic
#End Region

Namespace FormManager.Events


  ' ----------------------------------------------------
  ' .NET Class - OpenManFormEventArgs
  ' ----------------------------------------------------
  ''' <summary>
  ''' EventArgs container for c_OpenManForm events.
  ''' </summary>
  Public Class OpenManFormEventArgs : Inherits OpenFormEventArgs

#Region " Constructors - Destructors "

    Public Sub New(ByVal sObjectNEW As String)
      Me.New(sObjectNEW, string.Empty, string.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As System.Collections.Generic.Dictionary(Of String, Object))
      Me.New(sObjectNEW, String.Empty, string.Empty, dicParaNEW)
    End Sub


    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
      Me.New(sObjectNEW, sObjectParentNEW, String.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal dicParaNEW As System.Collections.Generic.Dictionary(Of String, Object))
      Me.New(sObjectNEW, sObjectParentNEW, String.Empty, dicParaNEW)
    End Sub


    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal sFilterNEW As String)
      Me.New(sObjectNEW, sObjectParentNEW, sFilterNEW, Nothing)
    End Sub

    ''' <summary>
    ''' The base stores the parameters dictionary itself rather than a copy, so the caller's later
    ''' edits show through; it also sets HideFormAfterInit to False and clears any Description
    ''' override.
    ''' </summary>
    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal sFilterNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
      MyBase.New(sObjectNEW, sObjectParentNEW, dicParaNEW)

      'Create new instances for stuff
      Me.sFilter = sFilterNEW
    End Sub

#End Region

#Region " Properties "

    Private sFilter As String
    ''' <summary>
    ''' The search filter to open a new formnode for.
    ''' </summary>
    Public Overridable Property Filter() As String
      Get
        Return sFilter
      End Get
      Protected Set(ByVal value As String)
        ' Protected, so outside code can fix the filter only through a constructor.
        sFilter = value
      End Set
    End Property

#End Region

  End Class
  ' OpenManFormEventArgs

End Namespace
