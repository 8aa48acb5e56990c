' Event-argument data that a data list view can hand to cancellable event handlers. It carries the
' entity being acted on, the Entity Framework context it belongs to and a connection key, exposed
' through IDataCRUDProperties. The object is filled once by a constructor, and handlers can still
' set Cancel, which is inherited from CancelEventArgs.
Option Explicit On
Option Strict On

Imports System.Data.Entity

Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities

Namespace List.Events

    Public Class DataListViewCancelEventsArgs(Of TEntityBase As EntityBase, TContext As DbContext)
        Inherits System.ComponentModel.CancelEventArgs
        Implements IDataCRUDProperties(Of TEntityBase, TContext)

#Region "Properties"

        ''' <summary>
        ''' The setter is Protected, so outside code can read the key but only this class or a
        ''' subclass can change it after construction.
        ''' </summary>
        Public Overridable Property ConnectionKey As String Implements IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
            Get
                Return sConnectionKey
            End Get
            Protected Set(value As String)
                sConnectionKey = value
            End Set
        End Property
        Private sConnectionKey As String

        Public Overridable Property Context As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
            Get
                Return cContext
            End Get
            Protected Set(value As TContext)
                cContext = value
            End Set
        End Property
        Private cContext As TContext

        Public Overridable Property Current As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
            Get
                Return cCurrent
            End Get
            Protected Set(value As TEntityBase)
                cCurrent = value
            End Set
        End Property
        Private cCurrent As TEntityBase

#End Region

#Region "Construction"

        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext)
            ' Forwards an empty string rather than Nothing, so ConnectionKey is not Nothing when
            ' this overload is used.
            Me.New(cCurrentNEW, cContextNEW, String.Empty)
        End Sub

        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, sConnectionKeyNEW As String)
            ' The base CancelEventArgs constructor starts with Cancel set to False.
            MyBase.New

            ' The generic constraints make both types classes, so the fields refer to the caller's
            ' own entity and context objects. ByRef has no effect on the caller here because
            ' neither parameter is reassigned.
            cCurrent = cCurrentNEW
            cContext = cContextNEW
            sConnectionKey = sConnectionKeyNEW
        End Sub

#End Region

    End Class

End Namespace
