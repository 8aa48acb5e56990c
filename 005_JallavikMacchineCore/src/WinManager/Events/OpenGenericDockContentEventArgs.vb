' Event arguments asking to open a dock content of a given type, carrying that type and how many
' instances may stay open.
Imports Jallavik.Framework.UI.FormManager.Events

Namespace WinManager.Events
Public Class OpenGenericDockContentEventArgs
    Inherits OpenFormEventArgs

    Private tyDockContentType As Type
    Private iMaxInstances As Integer

    Public Overridable Property DockContentType() As Type
        Get
            Return Me.tyDockContentType
        End Get
        Protected Set(ByVal value As Type)
            Me.tyDockContentType = value
        End Set
    End Property

    ''' <summary>
    ''' Numero massimo di istanze da tenere aperto
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overridable Property MaxInstances() As Integer
        Get
            Return Me.iMaxInstances
        End Get
        Set(ByVal value As Integer)
            Me.iMaxInstances = value
        End Set
    End Property

    ''' <summary>
    ''' The type's ToString becomes the base argument, so a Nothing type throws here. MaxInstances
    ''' starts at 1, and only derived classes can later change DockContentType.
    ''' </summary>
    Public Sub New(ByVal tyDockContentTypeNEW As Type)
        MyBase.New(tyDockContentTypeNEW.ToString)

        Me.tyDockContentType = tyDockContentTypeNEW

        'Numero massimo di istanze
        Me.iMaxInstances = 1
    End Sub
End Class
End Namespace
