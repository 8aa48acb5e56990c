' Defines event arguments that name an object to open, with an optional parent and a parameter
' dictionary that is only created when first read. OpenManFormEventArgs adds a filter string and
' nine delegate slots for extender handlers. OpenDocFormEventArgs adds a GUID for the document.
' Each derived constructor chains to a base constructor, so Object and ObjectParent are always set
' there first. Apart from Parameters and the extender properties, every value is set only through
' a constructor and is read-only afterwards.
Namespace WinManager

    ''' <summary>
    ''' Arguments naming the object to open and, optionally, its parent. The parent defaults to an
    ''' empty string, never Nothing.
    ''' </summary>
    Public Class OpenFormEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' This field has no initializer, so it holds exactly what the constructor passed in.
        ''' </summary>
        Private sObject As String

        ''' <summary>
        ''' The property name is bracketed because Object is a Visual Basic keyword and must be
        ''' escaped to be used as a member name.
        ''' </summary>
        Public Overridable ReadOnly Property [Object]() As String
            Get
                Return sObject
            End Get
        End Property

        ''' <summary>
        ''' The two-argument constructor replaces this initial value with whatever it is given, and
        ''' that includes Nothing.
        ''' </summary>
        Private sObjectParent As String = String.Empty

        Public Overridable ReadOnly Property ObjectParent() As String
            Get
                Return sObjectParent
            End Get
        End Property

        ''' <summary>
        ''' This field stays Nothing until Parameters is read or assigned. HasParameters tests the
        ''' field directly, so checking it never allocates the dictionary.
        ''' </summary>
        Private dicPara As Dictionary(Of String, Object)

        ''' <summary>
        ''' Reading this always creates the dictionary, with capacity 10. Use HasParameters to test
        ''' without creating it. After assigning Nothing, the next read creates a fresh empty
        ''' dictionary.
        ''' </summary>
        Public Overridable Property Parameters() As Dictionary(Of String, Object)
            Get
                ' This is a lazy creation step. For example, on new arguments HasParameters is
                ' False, and reading Parameters.Count returns 0 but creates the dictionary.
                ' HasParameters then stays False until an entry is added, such as Parameters("Id")
                ' = 5.
                If dicPara Is Nothing Then
                    dicPara = New Dictionary(Of String, Object)(10)
                End If
                Return dicPara
            End Get
            Set(ByVal value As Dictionary(Of String, Object))
                ' The setter stores the caller's dictionary reference as given, so later changes
                ' made through either reference are visible to the other.
                dicPara = value
            End Set
        End Property

        ''' <summary>
        ''' False both when the dictionary was never created and when it is empty.
        ''' </summary>
        Public Overridable ReadOnly Property HasParameters() As Boolean
            Get
                ' AndAlso short-circuits, so Count is read only when the dictionary exists. An
                ' unset field therefore yields False instead of throwing.
                If Not dicPara Is Nothing AndAlso dicPara.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Object is stored as given and may be Nothing.
        ''' </summary>
        Public Sub New(ByVal sMyObject As String)
            ' Only Object is set here, so ObjectParent keeps its empty-string initializer.
            sObject = sMyObject
        End Sub

        ''' <summary>
        ''' Field initializers run before the constructor body, so this assignment replaces the
        ''' empty-string default with the supplied parent.
        ''' </summary>
        Public Sub New(ByVal sMyObject As String, ByVal sMyObjectParent As String)
            sObjectParent = sMyObjectParent
            sObject = sMyObject
        End Sub

    End Class

    ''' <summary>
    ''' Arguments for opening a form with a filter and optional extender handlers. Each handler
    ''' defaults to Nothing and stays so unless set.
    ''' </summary>
    Public Class OpenManFormEventArgs
        Inherits OpenFormEventArgs

        ''' <summary>
        ''' Only the three-argument constructor writes this field. The one-argument and two-argument
        ''' overloads leave the empty-string default in place.
        ''' </summary>
        Private sFilter As String = String.Empty

        Public Overridable ReadOnly Property Filter() As String
            Get
                Return sFilter
            End Get
        End Property

        ''' <summary>
        ''' Each property holds a single delegate, so assigning replaces the previous one. Before
        ''' handlers take CancelEventArgs, After handlers take FactoryConsumerCancelEventArgs, and
        ''' Sync and Update take FactoryConsumerOperationEventArgs.
        ''' </summary>
        Private deleAfterNewItemExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs) = Nothing
        Private deleAfterSyncExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs) = Nothing
        Private deleAfterUpdateExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs) = Nothing
        Private deleBeforeNewItemExtender As EventHandler(Of System.ComponentModel.CancelEventArgs) = Nothing
        Private deleBeforeSyncExtender As EventHandler(Of System.ComponentModel.CancelEventArgs) = Nothing
        Private deleBeforeUpdateExtender As EventHandler(Of System.ComponentModel.CancelEventArgs) = Nothing
        Private deleInitExternalExtender As EventHandler(Of System.ComponentModel.CancelEventArgs) = Nothing
        Private deleSyncExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerOperationEventArgs) = Nothing
        Private deleUpdateExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerOperationEventArgs) = Nothing

        ''' <summary>
        ''' Unlike the properties of the base class, these extender properties are not Overridable
        ''' and can be both read and written. The getter returns Nothing when no handler was
        ''' assigned, so a consumer must test for Nothing before invoking the delegate.
        ''' </summary>
        Public Property eAfterNewItemExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs)
            Get
                Return deleAfterNewItemExtender
            End Get
            Set(ByVal value As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs))
                deleAfterNewItemExtender = value
            End Set
        End Property

        Public Property eAfterSyncExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs)
            Get
                Return deleAfterSyncExtender
            End Get
            Set(ByVal value As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs))
                deleAfterSyncExtender = value
            End Set
        End Property

        Public Property eAfterUpdateExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs)
            Get
                Return deleAfterUpdateExtender
            End Get
            Set(ByVal value As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerCancelEventArgs))
                deleAfterUpdateExtender = value
            End Set
        End Property

        ''' <summary>
        ''' A CancelEventArgs handler can set Cancel to True, which gives whatever raises it a way
        ''' to stop the step that follows.
        ''' </summary>
        Public Property eBeforeNewItemExtender As EventHandler(Of System.ComponentModel.CancelEventArgs)
            Get
                Return deleBeforeNewItemExtender
            End Get
            Set(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                deleBeforeNewItemExtender = value
            End Set
        End Property

        Public Property eBeforeSyncExtender As EventHandler(Of System.ComponentModel.CancelEventArgs)
            Get
                Return deleBeforeSyncExtender
            End Get
            Set(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                deleBeforeSyncExtender = value
            End Set
        End Property

        Public Property eBeforeUpdateExtender As EventHandler(Of System.ComponentModel.CancelEventArgs)
            Get
                Return deleBeforeUpdateExtender
            End Get
            Set(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                deleBeforeUpdateExtender = value
            End Set
        End Property

        Public Property eInitExternalExtender As EventHandler(Of System.ComponentModel.CancelEventArgs)
            Get
                Return deleInitExternalExtender
            End Get
            Set(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                deleInitExternalExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Sync and Update are the only extenders that take FactoryConsumerOperationEventArgs.
        ''' Assigning one of them does not affect the matching Before or After slot.
        ''' </summary>
        Public Property eSyncExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerOperationEventArgs)
            Get
                Return deleSyncExtender
            End Get
            Set(ByVal value As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerOperationEventArgs))
                deleSyncExtender = value
            End Set
        End Property

        Public Property eUpdateExtender As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerOperationEventArgs)
            Get
                Return deleUpdateExtender
            End Get
            Set(ByVal value As EventHandler(Of Jallavik.DataObjects.Library.FactoryConsumerOperationEventArgs))
                deleUpdateExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Without an explicit filter, Filter stays an empty string.
        ''' </summary>
        Public Sub New(ByVal sMyObject As String)
            ' The base constructor sets Object, and the parent falls back to its empty-string
            ' default.
            MyBase.New(sMyObject)
        End Sub

        Public Sub New(ByVal sMyObject As String, ByVal sMyObjectParent As String)
            ' Both the object and the parent are passed through to the base constructor, while the
            ' filter stays empty.
            MyBase.New(sMyObject, sMyObjectParent)
        End Sub

        Public Sub New(ByVal sMyObject As String, ByVal sMyObjectParent As String, ByVal sMyFilter As String)
            ' The base constructor runs first to set the object and parent, and the filter is
            ' stored after it.
            MyBase.New(sMyObject, sMyObjectParent)
            sFilter = sMyFilter
        End Sub

    End Class

    ''' <summary>
    ''' Arguments for opening a document form, optionally with the document's GUID.
    ''' </summary>
    Public Class OpenDocFormEventArgs
        Inherits OpenFormEventArgs

        ''' <summary>
        ''' Guid.Empty is the value a consumer sees when no GUID was supplied. It tells a call
        ''' without a document identity apart from one that has an identity.
        ''' </summary>
        Private gGUID As Guid = Guid.Empty

        Public Overridable ReadOnly Property ObjectGUID() As Guid
            Get
                Return gGUID
            End Get
        End Property

        ''' <summary>
        ''' Constructors without a GUID leave ObjectGUID as Guid.Empty.
        ''' </summary>
        Public Sub New(ByVal sMyObject As String)
            MyBase.New(sMyObject)
        End Sub

        Public Sub New(ByVal sMyObject As String, ByVal gMyGUID As Guid)
            ' This overload accepts a GUID but no parent, so ObjectParent keeps the empty-string
            ' default of the base class.
            MyBase.New(sMyObject)
            gGUID = gMyGUID
        End Sub

        Public Sub New(ByVal sMyObject As String, ByVal sMyObjectParent As String)
            ' Both names go to the base class, and the GUID keeps its Guid.Empty initializer.
            MyBase.New(sMyObject, sMyObjectParent)
        End Sub

        Public Sub New(ByVal sMyObject As String, ByVal sMyObjectParent As String, ByVal gMyGUID As Guid)
            ' The base constructor sets the object and parent first, and the GUID is assigned
            ' after it, so all three values are filled.
            MyBase.New(sMyObject, sMyObjectParent)
            gGUID = gMyGUID
        End Sub

    End Class

End Namespace
