Imports System.ComponentModel
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.List.Classes
Imports System.Data.Entity

Namespace List.Events
    ''' <summary>
    ''' Data List view Cancel Event Arguments
    ''' </summary>
    Public Class DataListViewCancelEventArgs(Of TEntityBase As EntityBase,
                                                TContext As DbContext)
        Inherits CancelEventArgs
        Implements IDataCRUDProperties(Of TEntityBase, TContext)

#Region "Properties"

        ''' <summary>
        ''' The Connection Key to be used when initializing the Context
        ''' </summary>
        Public Overridable Property ConnectionKey As String Implements IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
            Get
                Return sConnectionKey
            End Get
            Protected Set(value As String)
                sConnectionKey = value
            End Set
        End Property

        ''' <summary>
        ''' the context property is to provide randomly accessing to database
        ''' it will be automatically loaded when the PRO entity form loaded if the form is a single instance one
        ''' the form designer will let the property browsable to design to set the context as Form property Context
        ''' </summary>
        ''' <value>The context.</value>
        Public Overridable Property Context As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
            Get
                ' Unlike the form's Context, this never creates a context and can be Nothing.
                Return cContext
            End Get
            Protected Set(value As TContext)
                ' The setters are Protected, so handlers can set Cancel but cannot swap the
                ' record, context or key.
                cContext = value
            End Set
        End Property

        ''' <summary>
        ''' This is the property will binding the instance to datasource to Syncfusion dsPRO.
        ''' </summary>
        Public Overridable Property Current As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
            Get
                Return cCurrent
            End Get
            Protected Set(value As TEntityBase)
                cCurrent = value
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Creates a new instance of DataListViewCancelEvent 
        ''' </summary>
        ''' <param name="cCurrentNEW"></param>
        ''' <param name="cContextNEW"></param>
        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext)
            ' Without a key the arguments carry an empty connection key.
            Me.New(cCurrentNEW, cContextNEW, String.Empty)
        End Sub

        ''' <summary>
        ''' Creates a new instance of DataListViewCancelEvent 
        ''' </summary>
        ''' <param name="cCurrentNEW"></param>
        ''' <param name="cContextNEW"></param>
        ''' <param name="sConnectionKeyNEW"></param>
        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext,
                       ByVal sConnectionKeyNEW As String)
            ' The ByRef parameters are only read, so the caller's variables are never changed
            ' here.
            cCurrent = cCurrentNEW
            cContext = cContextNEW
            ' The key is stored as given. A Nothing key stays Nothing, not empty.
            sConnectionKey = sConnectionKeyNEW
        End Sub

#End Region

#Region "Private Data"

        Private sConnectionKey As String
        Private cContext As TContext
        Private cCurrent As TEntityBase

#End Region

    End Class
End Namespace
