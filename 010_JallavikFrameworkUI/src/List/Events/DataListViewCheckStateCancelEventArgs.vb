Imports System.Data.Entity
Imports System.Windows.Forms
Imports Jallavik.Framework.Data.Entities

Namespace List.Events
    ''' <summary>
    ''' Data List view check state Cancel Event Arguments
    ''' </summary>
    Public Class DataListViewCheckStateCancelEventArgs(Of TEntityBase As EntityBase,
                                                    TContext As DbContext)
        Inherits DataListViewCancelEventArgs(Of TEntityBase, TContext)


#Region "Properties"

        ''' <summary>
        ''' The check state value.
        ''' </summary>
        Public Overridable Property CheckValue As CheckState
            Get
                ' This holds one of Unchecked, Checked or Indeterminate. Handlers can change it
                ' through the public setter.
                Return iCheckvalue
            End Get
            Set(value As CheckState)
                iCheckvalue = value
            End Set
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Creates a new instance of DataListViewCheckStateCancelEvent 
        ''' </summary>
        ''' <param name="cCurrentNEW"></param>
        ''' <param name="cContextNEW"></param>
        ''' <param name="iCheckValueNEW"></param>
        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, ByRef iCheckValueNEW As CheckState)
            ' Without a key the arguments carry an empty connection key.
            Me.New(cCurrentNEW, cContextNEW, String.Empty, iCheckValueNEW)
        End Sub

        ''' <summary>
        ''' Creates a new instance of DataListViewCheckStateCancelEvent 
        ''' </summary>
        ''' <param name="cCurrentNEW"></param>
        ''' <param name="cContextNEW"></param>
        ''' <param name="sConnectionKeyNEW"></param>
        ''' <param name="iCheckValueNEW"></param>
        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext, ByVal sConnectionKeyNEW As String,
                       ByRef iCheckValueNEW As CheckState)
            MyBase.New(cCurrentNEW, cContextNEW, sConnectionKeyNEW)
            ' The field is written directly, so an overridden CheckValue setter is not run during
            ' construction. The ByRef argument is only read, so the caller's value is never
            ' changed.
            iCheckvalue = iCheckValueNEW
        End Sub

#End Region

#Region "Private Data"

        Private iCheckvalue As CheckState

#End Region

    End Class
End Namespace
