' Cancellable event data carrying an optional DataRow, exposed read-only as RowNew; the
' parameterless constructor leaves it Nothing, so handlers must allow for a missing row.
Imports Jallavik.DataObjects.Library.Interfaces
Imports System.ComponentModel
Imports System.Data

''' <summary>
''' Argomenti dell'Evento annullabile dei FactoryConsumer
''' </summary>
Public Class FactoryConsumerCancelEventArgs
    Inherits CancelEventArgs

#Region "Fields"

    Private row As DataRow = Nothing

#End Region

#Region "Properties"

    Public ReadOnly Property RowNew() As DataRow
        Get
            Return row
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Costruttore dell'oggetto
    ''' </summary>
    Public Sub New(ByRef rownew As DataRow)
        MyBase.New()

        ' The same DataRow reference is kept, so a handler editing RowNew's fields changes the
        ' caller's row.
        row = rownew
    End Sub

    ''' <summary>
    ''' Costruttore dell'oggetto
    ''' </summary>
    Public Sub New()
        MyBase.New()

        row = Nothing
    End Sub

#End Region

End Class
