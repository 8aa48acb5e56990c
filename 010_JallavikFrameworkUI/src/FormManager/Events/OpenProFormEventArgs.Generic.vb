' Carries the request to open a form, with a typed entity and a typed data context on top of the
' base event arguments, and exposes them through the generic CRUD property interface. Every
' constructor overload funnels into one of two full constructors: one takes an entity, the other
' takes only a GUID. Both record the context and copy the application's current connection key.
' ObjectGUID reads and writes the entity's GUID while an entity is present, and otherwise falls
' back to the GUID stored by the base class.
Imports System.Data.Entity
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities

Namespace FormManager.Events

  ''' <summary>
  ''' Clase ampliada para sobrecargar para tablas singulares
  ''' </summary>
  Public Class OpenProFormEventArgs(Of TEntityBase As EntityBase, TContext As DbContext)
    Inherits OpenProFormEventArgs
    Implements IDataCRUDProperties(Of TEntityBase, TContext)

#Region "Propiedades"

    ''' <summary>
    ''' Backing fields for the typed properties. They are filled by the constructors, and afterwards
    ''' only through the ConnectionKey setter or the protected setters of Current and Context.
    ''' </summary>
    Private sConnectionKey As String
    Private cContext As TContext
    Private cCurrent As TEntityBase

    ''' <summary>
    ''' Holds the key copied from BaseApp.Current when the instance was built. A later change to the
    ''' application's key is not seen here, but callers may overwrite this one through the public
    ''' setter.
    ''' </summary>
    Public Overridable Property ConnectionKey As String Implements IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
      Get
        Return sConnectionKey
      End Get
      Set(value As String)
        sConnectionKey = value
      End Set
    End Property

    ''' <summary>
    ''' Propiedad para utilizar el Current Object del Formulario de forma generica 
    ''' </summary>
    Public Overridable Shadows Property Current As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
      Get
        ' Because this property is declared Shadows, code that holds the object as its base type
        ' reaches the base member of this name, not this typed value. The setter is protected, so
        ' outside code cannot swap the entity after construction.
        Return cCurrent
      End Get
      Protected Set(value As TEntityBase)
        cCurrent = value
      End Set
    End Property

    ''' <summary>
    ''' Propiedad para utilizar el Current Object GUID del Formulario de forma generica
    ''' </summary>
    ''' <value>The current object GUID.</value>
    ''' <returns>The current object GUID.</returns>
    Public Overrides Property ObjectGUID() As Guid
      Get
        Dim gObjectGUID As Guid
        ' A present entity is the source of the GUID. For example, if an entity with GUID g was
        ' passed in and its GUID later becomes h, this returns h and not the g handed to the base
        ' constructor.
        If Current IsNot Nothing Then
          gObjectGUID = Current.GUID
        Else
          ' With no entity, as with the GUID-only constructors, the value comes from the base
          ' class storage.
          gObjectGUID = MyBase.ObjectGUID
        End If
        Return gObjectGUID
      End Get
      Protected Set(value As Guid)
        ' Writing goes to the entity when there is one, so the getter keeps returning what was
        ' last set.
        If Current IsNot Nothing Then
          Current.GUID = value
        Else
          MyBase.ObjectGUID = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' Propiedad para utilizar el Context del Formulario de forma generica
    ''' </summary>
    ''' <value>The context.</value>
    Public Overridable Shadows Property Context As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
      Get
        ' This is Nothing for every overload that takes no context argument.
        Return cContext
      End Get
      Protected Set(value As TContext)
        cContext = value
      End Set
    End Property

#End Region

#Region "Constructores"

    Public Sub New(ByVal sObjectNEW As String)
      ' The bare Nothing is cast so that the call binds to the entity overload and not the Guid
      ' overload, since a Nothing literal would also convert to Guid.
      Me.New(Nothing, sObjectNEW, String.Empty, CType(Nothing, TEntityBase), Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
      Me.New(Nothing, sObjectNEW, String.Empty, CType(Nothing, TEntityBase), dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase)
      Me.New(Nothing, sObjectNEW, String.Empty, cCurrentNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
      Me.New(Nothing, sObjectNEW, String.Empty, cCurrentNEW, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
      Me.New(Nothing, sObjectNEW, sObjectParentNEW, CType(Nothing, TEntityBase), Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase)
      Me.New(Nothing, sObjectNEW, sObjectParentNEW, cCurrentNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
      Me.New(Nothing, sObjectNEW, sObjectParentNEW, cCurrentNEW, dicParaNEW)
    End Sub


    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String)
      Me.New(cContextNEW, sObjectNEW, String.Empty, CType(Nothing, TEntityBase), Nothing)
    End Sub
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
      Me.New(cContextNEW, sObjectNEW, String.Empty, CType(Nothing, TEntityBase), dicParaNEW)
    End Sub

    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase)
      Me.New(cContextNEW, sObjectNEW, String.Empty, cCurrentNEW, Nothing)
    End Sub

    ''' <summary>
    ''' The GUID overloads route to the last constructor, which leaves Current as Nothing.
    ''' </summary>
    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid)
      Me.New(cContextNEW, sObjectNEW, String.Empty, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
      Me.New(cContextNEW, sObjectNEW, String.Empty, cCurrentNEW, dicParaNEW)
    End Sub

    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
      Me.New(cContextNEW, sObjectNEW, String.Empty, gObjectGUIDNEW, dicParaNEW)
    End Sub


    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
      Me.New(cContextNEW, sObjectNEW, sObjectParentNEW, CType(Nothing, TEntityBase), Nothing)
    End Sub

    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase)
      Me.New(cContextNEW, sObjectNEW, sObjectParentNEW, cCurrentNEW, Nothing)
    End Sub

    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid)
      Me.New(cContextNEW, sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, Nothing)
    End Sub

    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal cCurrentNEW As TEntityBase, ByVal dicParaNEW As Dictionary(Of String, Object))
      ' The base class receives the entity's GUID, or Guid.Empty when no entity is given. For
      ' example, passing Nothing here gives the base a GUID of Guid.Empty.
      MyBase.New(sObjectNEW, sObjectParentNEW, If(cCurrentNEW Is Nothing, Guid.Empty, cCurrentNEW.GUID), dicParaNEW)
      Me.cCurrent = cCurrentNEW
      Me.cContext = cContextNEW
      ' BaseApp.Current must be available when this runs, because its key is read during
      ' construction.
      Me.sConnectionKey = BaseApp.Current.ConnectionKey
    End Sub

    Public Sub New(ByVal cContextNEW As TContext, ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal gObjectGUIDNEW As Guid, ByVal dicParaNEW As Dictionary(Of String, Object))
      MyBase.New(sObjectNEW, sObjectParentNEW, gObjectGUIDNEW, dicParaNEW)
      ' Current stays Nothing, so ObjectGUID serves the GUID passed here from the base class
      ' storage.
      Me.cCurrent = Nothing
      Me.cContext = cContextNEW
      Me.sConnectionKey = BaseApp.Current.ConnectionKey
    End Sub

#End Region

  End Class


End Namespace
