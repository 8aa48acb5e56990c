' Extends the cancellable data-list-view arguments with a cell value, its format string and the
' column it belongs to. Handlers can replace Value or Format before deciding whether to cancel,
' but Column is fixed at construction.
Option Explicit On
Option Strict On

Imports System.Data.Entity

Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities

Namespace List.Events

    Public Class DataListViewValueCancelEventArgs(Of TEntityBase As EntityBase, TContext As DbContext)
        Inherits DataListViewCancelEventsArgs(Of TEntityBase, TContext)

#Region "Properties"

        ''' <summary>
        ''' Typed as Object, so a handler that replaces it can supply a value of any type.
        ''' </summary>
        Public Overridable Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
            End Set
        End Property
        Private _value As Object

        ''' <summary>
        ''' Protected setter: only this class or a subclass can change the column name after the
        ''' constructor sets it.
        ''' </summary>
        Public Overridable Property Column As String
            Get
                Return sColumn
            End Get
            Protected Set(value As String)
                sColumn = value
            End Set
        End Property
        Private sColumn As String

        Public Overridable Property Format As String
            Get
                Return sFormat
            End Get
            Set(value As String)
                sFormat = value
            End Set
        End Property
        Private sFormat As String

#End Region

#Region "Construction"

        ''' <summary>
        ''' This is the only constructor, so callers must always pass a connection key explicitly.
        ''' Format comes before column in the parameter order, the reverse of the property order
        ''' above.
        ''' </summary>
        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, sConnectionKeyNEW As String, ByRef objValueNEW As Object, ByRef sFormatNEW As String, ByRef sColumnNEW As String)
            MyBase.New(cCurrentNEW, cContextNEW, sConnectionKeyNEW)

            ' The ByRef arguments are only read, never reassigned, so the caller's variables stay
            ' unchanged.
            _value = objValueNEW
            sFormat = sFormatNEW
            sColumn = sColumnNEW
        End Sub

#End Region

    End Class

End Namespace
