#Region " Imports "

Imports System.Collections.Generic
#End Region

Namespace FormManager.Events

  ' ----------------------------------------------------
  ' .NET Class - OpenFormEventArgs
  ' ----------------------------------------------------
  ''' <summary>
  ''' EventArgs container for c_OpenForm events.
  ''' </summary>
  Public Class OpenFormEventArgs : Inherits System.EventArgs

#Region " Constructors - Destructors "

    ''' <summary>
    ''' These constructors are Protected, so only the subclasses create instances. When not given,
    ''' ObjectParent is String.Empty and the parameters dictionary is Nothing. Every overload chains
    ''' to the four-argument constructor.
    ''' </summary>
    Protected Sub New(ByVal sObjectNEW As String)
      Me.New(sObjectNEW, String.Empty, Nothing)
    End Sub

    Protected Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
      Me.New(sObjectNEW, sObjectParentNEW, Nothing)
    End Sub

    Protected Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As System.Collections.Generic.Dictionary(Of String, Object))
      Me.New(sObjectNEW, String.Empty, dicParaNEW)
    End Sub

    ''' <summary>
    ''' The parameters dictionary is stored as passed, not copied, so later changes by the caller
    ''' also show up here.
    ''' </summary>
    Protected Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
      MyBase.New()

      'Create new instances for stuff
      Me.sObjectParent = sObjectParentNEW
      Me.sObject = sObjectNEW
      Me.dicPara = dicParaNEW
      ' The exclusion list stays Nothing until ExcludeParameter is first set to True. Setting it
      ' to False on an empty list never creates it.
      Me.lisExcludedPara = Nothing '=> Create only when needed
      Me.boHideFormAfterInit = False
      Me.sDescription = String.Empty
    End Sub


    ''' <summary>
    ''' Constructs a new instance of OpenFormEventArgs based on another instance.
    ''' </summary>
    ''' <param name="cOriginal">The original instance to construct this new instance from.</param>
    Protected Sub New(ByVal cOriginal As OpenFormEventArgs)
      'Create new instances for stuff
      Me.sObject = cOriginal.Object
      Me.sObjectParent = cOriginal.ObjectParent
      ' The new instance gets its own copies of the parameters dictionary and the exclusion
      ' list, so an edit through either instance is not seen by the other.
      Me.dicPara = If(cOriginal.dicPara Is Nothing, Nothing, New Dictionary(Of String, Object)(cOriginal.dicPara, cOriginal.dicPara.Comparer))
      Me.lisExcludedPara = If(cOriginal.lisExcludedPara Is Nothing, Nothing, New List(Of String)(cOriginal.lisExcludedPara))
      ' HideFormAfterInit is carried over to the copy, but Description is not.
      Me.boHideFormAfterInit = cOriginal.HideFormAfterInit
      ' With the override cleared, Description returns Object again until it is set on the copy.
      Me.sDescription = String.Empty 'Reset, different entity
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' The setter is Protected Friend, so code outside this assembly can only read Object.
    ''' </summary>
    Private sObject As String
    ''' <summary>
    ''' The object (table/view) to open a new formnode for.
    ''' </summary>
    Public Overridable Property [Object]() As String
      Get
        Return sObject
      End Get
      Protected Friend Set(ByVal value As String)
        sObject = value
      End Set
    End Property

    Private sObjectParent As String
    ''' <summary>
    ''' The object (table/view) that the object is the parent of (the last non-lookup object that was opened/initialized).
    ''' </summary>
    Public Overridable Property ObjectParent() As String
      Get
        Return sObjectParent
      End Get
      Protected Friend Set(ByVal value As String)
        sObjectParent = value
      End Set
    End Property

    Private dicPara As System.Collections.Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' Parameters used to initialize a new form node instance.
    ''' </summary>
    Public Overridable Property Parameters() As Dictionary(Of String, Object)
      Get
        ' Reading Parameters creates an empty dictionary with capacity 10 and never returns
        ' Nothing. HasParameters reads the field directly, so it stays False until an entry is
        ' added.
        If dicPara Is Nothing Then
          dicPara = New System.Collections.Generic.Dictionary(Of String, Object)(10)
        End If

        Return dicPara
      End Get
      Protected Friend Set(ByVal value As Dictionary(Of String, Object))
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

    ''' <summary>
    ''' List of parameter keys that should be excluded from the Parameters list.
    ''' </summary>
    Private lisExcludedPara As List(Of String)

    ''' <summary>
    ''' Returns whether the parameter specified by <paramref name="sKey"/> should be excluded from the parameters when
    ''' opening the new entity.
    ''' </summary>
    Default Public Overridable Property ExcludeParameter(ByVal sKey As String) As Boolean
      Get
        'Check if the collection is initialized and the key is in the collection
        Return If(Not Me.lisExcludedPara Is Nothing AndAlso Me.lisExcludedPara.Count <> 0, Me.lisExcludedPara.Contains(sKey), False)
      End Get
      Set(ByVal value As Boolean)
        'Check if we need to initialize the list of excluded parameters
        If Me.lisExcludedPara Is Nothing Then
          'Only create the item if the parameter needs to be excluded
          If value = True Then Me.lisExcludedPara = New List(Of String) From {sKey}
        Else
          'Check if an item needs to be added to the exclusion list
          If Me.lisExcludedPara.Contains(sKey) Then
            'No need to add a duplicate item, remove the item
            Me.lisExcludedPara.Remove(sKey)
          End If

          'Should the item be excluded
          If value = True Then
            'Add the item to the exclusion list
            Me.lisExcludedPara.Add(sKey)
          End If
        End If
      End Set
    End Property

    Private boHideFormAfterInit As Boolean
    ''' <summary>
    ''' Toggles whether the form node should be hidden from view after it is initialized.
    ''' </summary>
    ''' <remarks>This is useful when only child entities need to be opened for the formnode that is being opened.</remarks>
    Public Overridable Property HideFormAfterInit() As Boolean
      Get
        Return boHideFormAfterInit
      End Get
      Set(ByVal value As Boolean)
        boHideFormAfterInit = value
      End Set
    End Property

    ''' <summary>
    ''' The header descriptor for the dock container (override).
    ''' </summary>
    Private sDescription As String

    ''' <summary>
    ''' The header descriptor for the dock container.
    ''' </summary>
    Public Overridable Property Description() As String
      Get
        'Check if we need to return the original description
        Return If(String.IsNullOrEmpty(Me.sDescription), Me.Object, Me.sDescription)
      End Get
      Set(ByVal value As String)
        'Override the description
        Me.sDescription = value
      End Set
    End Property

#End Region

  End Class
  ' OpenFormEventArgs

End Namespace
