#Region " Imports "

Imports System.Collections.Generic
Imports Jallavik.Framework.UI.Menu
#End Region


Namespace FormManager.Events


  ' ----------------------------------------------------
  ' .NET Class - ExecuteAddItemUICommandCancelEventArgs
  ' ----------------------------------------------------
  ''' <summary>
  ''' EventArgs container for DoAddItemUICommand events.
  ''' </summary>
  Public Class ExecuteAddItemUICommandCancelEventArgs : Inherits ExecuteUICommandCancelEventArgs

#Region " Constructors - Destructors "


    ''' <summary>
    ''' When no value is given, Nothing is passed on to the base class.
    ''' </summary>
    Public Sub New(ByVal sNameNEW As String)
      Me.New(sNameNEW, Nothing)
    End Sub

    Public Sub New(ByVal sNameNEW As String, ByVal objValue As Object)
      MyBase.New(sNameNEW, objValue)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Object, ObjectParent and Parameters are separate fields, unrelated to OpenFormEventArgs.
    ''' Here the Object and ObjectParent setters are Public.
    ''' </summary>
    Private sObject As String
    Public Overridable Property [Object]() As String
      Get
        Return sObject
      End Get
      Set(ByVal value As String)
        sObject = value
      End Set
    End Property

    ''' <summary>
    ''' No constructor sets this field, so ObjectParent is Nothing, not String.Empty, until it is
    ''' assigned.
    ''' </summary>
    Private sObjectParent As String
    ''' <summary>
    ''' The object (table/view) that this object is the parent of (the last non-lookup object that was opened/initialized).
    ''' </summary>
    Public Overridable Property ObjectParent() As String
      Get
        Return sObjectParent
      End Get
      Set(ByVal value As String)
        sObjectParent = value
      End Set
    End Property


    ''' <summary>
    ''' Parameters used to initialize a new form node instance.
    ''' </summary>
    Private dicPara As System.Collections.Generic.Dictionary(Of String, Object)
    Public Overridable Property Parameters() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Reading Parameters creates an empty dictionary with capacity 10. HasParameters reads the
        ' field directly, so it stays False until an entry is added.
        If dicPara Is Nothing Then
          dicPara = New System.Collections.Generic.Dictionary(Of String, Object)(10)
        End If

        Return dicPara
      End Get
      Protected Friend Set(ByVal value As System.Collections.Generic.Dictionary(Of String, Object))
        ' The setter is Protected Friend, and the assigned dictionary is kept by reference.
        dicPara = value
      End Set
    End Property

    ''' <summary>
    ''' Indicates whether the form node to open needs to be initialized with any parameters.
    ''' </summary>
    ''' <returns>True if any parameters needs to be passed to the form node, false if nothing needs to be passed.</returns>
    Public Overridable ReadOnly Property HasParameters() As Boolean
      Get
        'Return whether or not any parameters are issued with the open request
        Return (Not Me.dicPara Is Nothing AndAlso Me.dicPara.Count > 0)
      End Get
    End Property

#End Region

  End Class
  ' ExecuteAddItemUICommandCancelEventArgs

End Namespace
