' Carries the data for opening a generic form or wizard, adding a typed entity, a database context
' and a connection key to the base event arguments. ObjectGUID defers to the entity's GUID
' whenever Current is set and otherwise uses the value stored in the base class. Every constructor
' funnels into one of the two five-argument constructors. One takes an entity and seeds the base
' GUID from it; the other takes an explicit GUID and leaves Current empty. Both read the
' connection key from the running application when the object is built.
Imports Jallavik.Framework.Data.Entities
Imports System.Data.Entity

Namespace FormManager.Events

''' <summary>
''' Oggetto rappresentante i dati passati all'evento di apertura Form o Wizard generico.
''' </summary>
''' <typeparam name="TEntityBase">Entity</typeparam>
''' <typeparam name="TContext">DbContext</typeparam>
''' <remarks></remarks>
Partial Public Class OpenProFormEventArgs(Of TEntityBase As EntityBase, TContext As DbContext)
    Inherits OpenProFormEventArgs
    Implements IDataCRUDProperties(Of TEntityBase, TContext)

#Region "Entity and Context"
    ''' <summary>
    ''' The read depends on Current: with an entity, the base-stored GUID is ignored and the
    ''' entity's GUID is returned, so the two can only differ if one of them is changed after
    ''' construction.
    ''' </summary>
    Public Overrides Property ObjectGUID() As Guid
        Get
            If Current IsNot Nothing Then
                Return Current.GUID
            Else
                Return MyBase.ObjectGUID
            End If
        End Get
        Protected Set(ByVal value As Guid)
            ' While an entity is present, the write goes only to the entity and the base value
            ' keeps its old GUID. If Current is later set to Nothing, the getter falls back to
            ' that older base value.
            If Current IsNot Nothing Then
                Current.GUID = value
            Else
                MyBase.ObjectGUID = value
            End If
        End Set
    End Property
    ''' <inheritdoc />
    Public Overridable Property ConnectionKey() As String Implements IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
        Get
            ' The constructors fill this from the application-wide key; the public setter lets one
            ' event use a different connection.
            Return sConnectionKey
        End Get
        Set(ByVal value As String)
            sConnectionKey = value
        End Set
    End Property
    ''' <inheritdoc />
    Public Overridable Property Context() As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
        Get
            ' The setter is protected, so when a constructor passes Nothing here, only a derived
            ' class can supply a context afterwards.
            Return cContext
        End Get
        Protected Set(ByVal value As TContext)
            cContext = value
        End Set
    End Property
    ''' <inheritdoc />
    Public Overridable Property Current() As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
        Get
            Return cCurrent
        End Get
        Protected Set(ByVal value As TEntityBase)
            cCurrent = value
        End Set
    End Property

#End Region

#Region "Costruttori"
    ''' <inheritdoc />
    Public Sub New(ByVal sObjectNEW As String)
        ' Overloads without a context pass Nothing for it, and overloads without a parent pass
        ' String.Empty rather than Nothing.
        Me.new(Nothing, sObjectNEW, String.Empty, Nothing, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.new(Nothing, sObjectNEW, String.Empty, Nothing, dicParaNEW)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase)
        Me.new(Nothing, sObjectNEW, String.Empty, cCurrentNEW, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.new(Nothing, sObjectNEW, String.Empty, cCurrentNEW, dicParaNEW)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
        Me.new(Nothing, sObjectNEW, sObjectParentNEW, Nothing, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase)
        Me.new(Nothing, sObjectNEW, sObjectParentNEW, cCurrentNEW, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.new(Nothing, sObjectNEW, sObjectParentNEW, cCurrentNEW, dicParaNEW)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String)
        Me.new(cContextNEW, sObjectNEW, String.Empty, Nothing, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.new(cContextNEW, sObjectNEW, String.Empty, Nothing, dicParaNEW)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase)
        Me.new(cContextNEW, sObjectNEW, String.Empty, cCurrentNEW, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid)
        ' GUID-only overloads go to the last constructor, so Current stays Nothing and ObjectGUID
        ' is served from the base value.
        Me.new(cContextNEW, sObjectNEW, String.Empty, gObjectGUIDNEW, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.new(cContextNEW, sObjectNEW, String.Empty, cCurrentNEW, dicParaNEW)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.new(cContextNEW, sObjectNEW, String.Empty, gObjectGUIDNEW, dicParaNEW)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
        Me.new(cContextNEW, sObjectNEW, sObjectParentNEW, Nothing, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase)
        Me.new(cContextNEW, sObjectNEW, sObjectParentNEW, cCurrentNEW, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid)
        Me.new(cContextNEW, sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, Nothing)
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
        ' The base GUID is taken from the entity, for example an entity whose GUID is g gives the
        ' base g. With no entity, the base gets Guid.Empty, and ObjectGUID reads Guid.Empty until
        ' it is set.
        MyBase.New(sObjectNEW, sObjectParentNEW, If(cCurrentNEW Is Nothing, Guid.Empty, cCurrentNEW.GUID), dicParaNEW)
        cCurrent = cCurrentNEW
        cContext = cContextNEW
        ' The key is read once here, so a later change to the application's key does not reach
        ' arguments already built; this needs BaseApp.Current to exist at construction.
        sConnectionKey = Framework.App.BaseApp.Current.ConnectionKey
    End Sub

    ''' <inheritdoc />
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
        MyBase.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, dicParaNEW)
        ' This is left Nothing on purpose so that the ObjectGUID getter returns gObjectGUIDNEW
        ' held by the base class rather than an entity GUID.
        cCurrent = Nothing
        cContext = cContextNEW
        sConnectionKey = Framework.App.BaseApp.Current.ConnectionKey
    End Sub
#End Region

End Class
End Namespace
