' Open-form arguments for a form driven by factory-consumer operations. They add the filter the
' form was opened with and nine handler slots: three before-step and three after-step slots for
' new item, sync and update, two for the sync and update operations, and one for external
' initialisation. The class only stores and returns these delegates and never invokes them itself.
' All constructors reach the four-argument one, which hands object, parent and parameters to the
' base, stores the filter and clears every handler.
Option Explicit On
Option Strict On
Option Infer Off

Imports Jallavik.DataObjects.Library

Namespace WinManager.Events
Public Class OpenManFormEventArgs
    Inherits Global.Jallavik.Framework.UI.FormManager.Events.OpenFormEventArgs

#Region " DECLARATIONS "

    'PUB
    'PROT
    Private sFilter As String
    ''' <summary>
    ''' The three after-step slots share FactoryConsumerCancelEventArgs as their argument type, so a
    ''' single method can be assigned to all three.
    ''' </summary>
    Private deleAfterNewItemExtender, deleAfterSyncExtender, deleAfterUpdateExtender As EventHandler(Of FactoryConsumerCancelEventArgs)
    ''' <summary>
    ''' Before-step slots take plain CancelEventArgs, so a handler can set Cancel but receives no
    ''' factory-consumer data.
    ''' </summary>
    Private deleBeforeNewItemExtender, deleBeforeSyncExtender, deleBeforeUpdateExtender As EventHandler(Of System.ComponentModel.CancelEventArgs)
    Private deleInitExternalExtender As EventHandler(Of System.ComponentModel.CancelEventArgs)
    ''' <summary>
    ''' The sync and update slots take FactoryConsumerOperationEventArgs rather than a cancel
    ''' argument.
    ''' </summary>
    Private deleSyncExtender, deleUpdateExtender As EventHandler(Of FactoryConsumerOperationEventArgs)

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Filtro che ha aperto il form
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property Filter() As String
        Get
            Return Me.sFilter
        End Get
        Protected Set(value As String)
            ' The filter is fixed by the constructor; only derived classes may change it.
            Me.sFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike Filter, the handler properties have public setters, so a caller may assign or replace
    ''' a handler after construction; assigning replaces any earlier delegate rather than combining
    ''' with it.
    ''' </summary>
    Public Overridable Property eAfterNewItemExtender() As EventHandler(Of FactoryConsumerCancelEventArgs)
        Get
            Return Me.deleAfterNewItemExtender
        End Get
        Set(value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Me.deleAfterNewItemExtender = value
        End Set
    End Property

    Public Overridable Property eAfterSyncExtender() As EventHandler(Of FactoryConsumerCancelEventArgs)
        Get
            Return Me.deleAfterSyncExtender
        End Get
        Set(value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Me.deleAfterSyncExtender = value
        End Set
    End Property

    Public Overridable Property eAfterUpdateExtender() As EventHandler(Of FactoryConsumerCancelEventArgs)
        Get
            Return Me.deleAfterUpdateExtender
        End Get
        Set(value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Me.deleAfterUpdateExtender = value
        End Set
    End Property

    Public Overridable Property eBeforeNewItemExtender() As EventHandler(Of System.ComponentModel.CancelEventArgs)
        Get
            Return Me.deleBeforeNewItemExtender
        End Get
        Set(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Me.deleBeforeNewItemExtender = value
        End Set
    End Property

    Public Overridable Property eBeforeSyncExtender() As EventHandler(Of System.ComponentModel.CancelEventArgs)
        Get
            Return Me.deleBeforeSyncExtender
        End Get
        Set(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Me.deleBeforeSyncExtender = value
        End Set
    End Property

    Public Overridable Property eBeforeUpdateExtender() As EventHandler(Of System.ComponentModel.CancelEventArgs)
        Get
            Return Me.deleBeforeUpdateExtender
        End Get
        Set(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Me.deleBeforeUpdateExtender = value
        End Set
    End Property

    Public Overridable Property eInitExternalExtender() As EventHandler(Of System.ComponentModel.CancelEventArgs)
        Get
            Return Me.deleInitExternalExtender
        End Get
        Set(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Me.deleInitExternalExtender = value
        End Set
    End Property

    Public Overridable Property eSyncExtender() As EventHandler(Of FactoryConsumerOperationEventArgs)
        Get
            Return Me.deleSyncExtender
        End Get
        Set(value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Me.deleSyncExtender = value
        End Set
    End Property

    Public Overridable Property eUpdateExtender() As EventHandler(Of FactoryConsumerOperationEventArgs)
        Get
            Return Me.deleUpdateExtender
        End Get
        Set(value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Me.deleUpdateExtender = value
        End Set
    End Property

#End Region

#Region " INIT "

    ''' <summary>
    ''' Without a filter argument, Filter is String.Empty, not Nothing.
    ''' </summary>
    Public Sub New(ByVal sObjectNEW As String)
        Me.New(sObjectNEW, String.Empty, String.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.New(sObjectNEW, String.Empty, String.Empty, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
        Me.New(sObjectNEW, sObjectParentNEW, String.Empty, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.New(sObjectNEW, sObjectParentNEW, String.Empty, dicParaNEW)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal sFilterNEW As String)
        Me.New(sObjectNEW, sObjectParentNEW, sFilterNEW, Nothing)
    End Sub

    Public Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal sFilterNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        ' The base constructor runs first, so object, parent and parameters are set before the
        ' filter and the handlers.
        MyBase.New(sObjectNEW, sObjectParentNEW, dicParaNEW)

        Me.sFilter = sFilterNEW

        ' Clears every handler slot, so a new instance carries no handlers until a caller assigns
        ' them.
        Me.deleAfterNewItemExtender = Nothing
        Me.deleAfterSyncExtender = Nothing
        Me.deleAfterUpdateExtender = Nothing

        Me.deleBeforeNewItemExtender = Nothing
        Me.deleBeforeSyncExtender = Nothing
        Me.deleBeforeUpdateExtender = Nothing

        Me.deleInitExternalExtender = Nothing

        Me.deleSyncExtender = Nothing
        Me.deleUpdateExtender = Nothing
    End Sub

#End Region

End Class
End Namespace
