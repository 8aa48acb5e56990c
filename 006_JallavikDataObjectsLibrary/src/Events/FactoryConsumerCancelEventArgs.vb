' Cancelable event arguments that can carry a newly created DataRow to handlers. The row is
' read-only once the arguments are built.
Imports System.ComponentModel

Namespace Events

    Public Class FactoryConsumerCancelEventArgs
        Inherits CancelEventArgs

#Region "public properties"

        Public ReadOnly Property RowNew() As DataRow
            Get
                Return row
            End Get
        End Property
#End Region

#Region "private variables"

        Dim row As DataRow
#End Region

#Region "constructors"
        Public Sub New(ByRef rownew As DataRow)
            MyBase.New
            row = rownew
        End Sub

        ''' <summary>
        ''' This form leaves RowNew as Nothing, so handlers must check it before using the row.
        ''' </summary>
        Public Sub New()
            MyBase.New
            row = Nothing
        End Sub

#End Region

    End Class

End Namespace
