' These typed event arguments describe a form to open: the base holds the object name, parent
' name, GUID and parameter dictionary, and this type adds a data context, a current entity and a
' connection key. Every short constructor forwards to one of two full constructors, one taking an
' entity and one taking a bare GUID. Missing arguments are filled with Nothing for the context,
' String.Empty for the parent, a null entity, and Nothing for the dictionary. ObjectGUID is
' derived from Current whenever an entity is attached, so setting or clearing Current changes
' which GUID callers see.
Imports Jallavik.Framework.Data.Entities
Imports System.Data.Entity

Namespace FormManager.Events

#Region " Base Class (typed version) "

    Partial Public Class OpenProFormEventArgs(Of TEntityBase As EntityBase, TContext As DbContext)
        Inherits OpenProFormEventArgs
        Implements IDataCRUDProperties(Of TEntityBase, TContext)

        ''' <summary>
        ''' ObjectGUID follows the entity whenever one is set. The base value is used only while
        ''' Current is Nothing.
        ''' </summary>
        Public Overrides Property [ObjectGUID]() As System.Guid
            Get
                ' The getter and setter test the same condition, so a write always lands where the
                ' next read will look.
                If Me.Current IsNot Nothing Then
                    ' For example, if the base holds Guid.Empty and Current carries GUID X, this
                    ' returns X. Reading from the entity on each call also reflects later edits to
                    ' the entity's own GUID.
                    Return CType(Me.Current, EntityBase).GUID
                End If
                Return MyBase.ObjectGUID
            End Get
            Protected Set(ByVal value As System.Guid)
                If Me.Current IsNot Nothing Then
                    ' This writes into the entity itself and leaves the base value unchanged, so
                    ' the old base GUID shows again if Current is later cleared.
                    CType(Me.Current, EntityBase).GUID = value
                Else
                    ' The base value only changes while no entity is attached, so this is where a
                    ' GUID-only instance keeps its value.
                    MyBase.ObjectGUID = value
                End If
            End Set
        End Property

        Public Sub New(ByVal sObjectNEW As String)
            ' The CType picks the entity overload. A bare Nothing also converts to Guid, so
            ' without the cast the call would be ambiguous.
            Me.New(Nothing, sObjectNEW, String.Empty, CType(Nothing, TEntityBase), Nothing)
        End Sub

        ''' <summary>
        ''' Each overload without a context argument passes Nothing for it, so Context stays Nothing
        ''' unless a derived class assigns it through the protected setter.
        ''' </summary>
        Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
            Me.New(Nothing, sObjectNEW, String.Empty, CType(Nothing, TEntityBase), dicParaNEW)
        End Sub

        Public Sub New(ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase)
            Me.New(Nothing, sObjectNEW, String.Empty, cCurrentNEW, Nothing)
        End Sub

        Public Sub New(ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase, _
                       ByVal dicParaNEW As Dictionary(Of String, Object))
            Me.New(Nothing, sObjectNEW, String.Empty, cCurrentNEW, dicParaNEW)
        End Sub

        ''' <summary>
        ''' With no entity given, this still uses the entity path, so the base GUID becomes
        ''' Guid.Empty, not a caller-chosen value.
        ''' </summary>
        Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
            Me.New(Nothing, sObjectNEW, sObjectParentNEW, CType(Nothing, TEntityBase), Nothing)
        End Sub

        Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, _
                       ByVal cCurrentNEW As TEntityBase)
            Me.New(Nothing, sObjectNEW, sObjectParentNEW, cCurrentNEW, Nothing)
        End Sub

        Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, _
                       ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
            Me.New(Nothing, sObjectNEW, sObjectParentNEW, cCurrentNEW, dicParaNEW)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String)
            Me.New(cContextNEW, sObjectNEW, String.Empty, CType(Nothing, TEntityBase), Nothing)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, _
                       ByVal dicParaNEW As Dictionary(Of String, Object))
            Me.New(cContextNEW, sObjectNEW, String.Empty, CType(Nothing, TEntityBase), dicParaNEW)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, _
                       ByVal cCurrentNEW As TEntityBase)
            Me.New(cContextNEW, sObjectNEW, String.Empty, cCurrentNEW, Nothing)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, _
                       ByVal gObjectGUIDNEW As Guid)
            ' Passing a Guid selects the GUID-based full constructor by its parameter type, so no
            ' cast is needed here, unlike the entity overloads.
            Me.New(cContextNEW, sObjectNEW, String.Empty, gObjectGUIDNEW, Nothing)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, _
                       ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
            Me.New(cContextNEW, sObjectNEW, String.Empty, cCurrentNEW, dicParaNEW)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, _
                       ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
            Me.New(cContextNEW, sObjectNEW, String.Empty, gObjectGUIDNEW, dicParaNEW)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String,
                       ByVal sObjectParentNEW As String)
            Me.New(cContextNEW, sObjectNEW, sObjectParentNEW, CType(Nothing, TEntityBase), Nothing)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String,
                       ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase)
            Me.New(cContextNEW, sObjectNEW, sObjectParentNEW, cCurrentNEW, Nothing)
        End Sub

        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String,
                       ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid)
            Me.New(cContextNEW, sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, Nothing)
        End Sub

        ''' <summary>
        ''' All entity overloads end up here. A null entity gives Guid.Empty as the base GUID; for
        ''' example, New(ctx, "Order", Nothing) stores Guid.Empty.
        ''' </summary>
        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, _
                       ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase, _
                       ByVal dicParaNEW As Dictionary(Of String, Object))
            ' The If guard keeps a null entity from being dereferenced. When an entity is given,
            ' its GUID is copied into the base at this moment, but the ObjectGUID getter reads the
            ' entity directly from then on.
            MyBase.New(sObjectNEW, sObjectParentNEW, If(cCurrentNEW Is Nothing, System.Guid.Empty,
                                                        cCurrentNEW.GUID), dicParaNEW)
            ' The fields are assigned only after the base constructor returns.
            Me.cCurrent = cCurrentNEW
            Me.cContext = cContextNEW
            ' The connection key is read once, at construction, from the running application.
            ' Later changes to App.BaseApp.Current do not reach this instance; set ConnectionKey
            ' to use another key.
            Me.sConnectionKey = App.BaseApp.Current.ConnectionKey
        End Sub

        ''' <summary>
        ''' All GUID-only overloads end up here. No entity is attached, so ObjectGUID reads and
        ''' writes the base value until Current is set.
        ''' </summary>
        Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, _
                       ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid, _
                       ByVal dicParaNEW As Dictionary(Of String, Object))
            MyBase.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, dicParaNEW)
            ' This explicitly leaves no entity attached, which makes ObjectGUID fall back to the
            ' GUID passed above.
            Me.cCurrent = Nothing
            Me.cContext = cContextNEW
            ' As in the entity constructor, the key is taken from the running application at
            ' construction time.
            Me.sConnectionKey = App.BaseApp.Current.ConnectionKey
        End Sub

#Region " IDataCRUD(Of TEntityBase, TContext) "

        ''' <summary>
        ''' Unlike Context and Current, this setter is public, so any holder of the event arguments
        ''' can point it at another connection key.
        ''' </summary>
        Public Overridable Property ConnectionKey() As String Implements IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
            Get
                Return Me.sConnectionKey
            End Get
            Set(ByVal value As String)
                Me.sConnectionKey = value
            End Set
        End Property

        Public Overridable Property [Context]() As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
            Get
                Return Me.cContext
            End Get
            Protected Set(ByVal value As TContext)
                Me.cContext = value
            End Set
        End Property

        ''' <summary>
        ''' Current drives ObjectGUID: while it is set, the base GUID is hidden but kept, and it
        ''' shows again once Current returns to Nothing.
        ''' </summary>
        Public Overridable Property Current() As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
            Get
                Return Me.cCurrent
            End Get
            Protected Set(ByVal value As TEntityBase)
                ' Assigning a new entity immediately changes what ObjectGUID returns, with no copy
                ' of the GUID into the base value.
                Me.cCurrent = value
            End Set
        End Property

#End Region

    End Class

#End Region

End Namespace
