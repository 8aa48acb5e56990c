' Extends the cancellable data-list-view arguments with a Windows Forms CheckState. A handler can
' then see, and possibly veto, a change to an item's check box state along with the entity and
' context.
Option Explicit On
Option Strict On

Imports System.Data.Entity

Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities

Namespace List.Events

    Public Class DataListViewCheckStateCancelEventArgs(Of TEntityBase As EntityBase, TContext As DbContext)
        Inherits DataListViewCancelEventsArgs(Of TEntityBase, TContext)

#Region "Properties"

        ''' <summary>
        ''' Unlike the inherited entity, context and key, this setter is public, so a handler may
        ''' overwrite the check state it received.
        ''' </summary>
        Public Overridable Property CheckValue As System.Windows.Forms.CheckState
            Get
                Return iCheckvalue
            End Get
            Set(value As System.Windows.Forms.CheckState)
                iCheckvalue = value
            End Set
        End Property
        Private iCheckvalue As System.Windows.Forms.CheckState

#End Region

#Region "Construction"

        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, ByRef iCheckValueNEW As System.Windows.Forms.CheckState)
            ' Keeps the check state argument last while inserting an empty connection key for the
            ' base class.
            Me.New(cCurrentNEW, cContextNEW, String.Empty, iCheckValueNEW)
        End Sub

        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, sConnectionKeyNEW As String, ByRef iCheckValueNEW As System.Windows.Forms.CheckState)
            ' The base constructor stores the entity, context and key before the check state is
            ' recorded.
            MyBase.New(cCurrentNEW, cContextNEW, sConnectionKeyNEW)

            iCheckvalue = iCheckValueNEW
        End Sub

#End Region

    End Class

End Namespace
