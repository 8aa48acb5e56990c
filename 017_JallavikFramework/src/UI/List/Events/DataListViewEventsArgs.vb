#Region " Imports "

Imports System
Imports System.ComponentModel

#End Region

Namespace Jallavik.Framework.UI.List.Events

    ''' <summary>
    ''' Base del evento <see cref="System.ComponentModel.CancelEventArgs"/> utilizado por los 
    ''' eventos de <see cref="Jallavik.Framework.UI.List.DataListView"/>.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DataListViewEventsArgs
        Inherits CancelEventArgs

        ''' <summary>
        ''' Set once in the constructor and never replaced, so the row stays the same even after a
        ''' handler changes Cancel.
        ''' </summary>
        Private _rowObject As Object

        ''' <summary>
        ''' Retorna el objeto de la fila al que se le ha realizado la acción.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable ReadOnly Property RowObject() As Object
            Get
                Return _rowObject
            End Get
        End Property

        ''' <summary>
        ''' Constructor del evento.
        ''' </summary>
        ''' <param name="obj">Objeto al que se le ha realizado la acción.</param>
        ''' <remarks></remarks>
        Public Sub New(ByRef obj As Object)
            ' obj is only read here, so the caller's variable is never reassigned despite ByRef.
            _rowObject = obj
        End Sub

    End Class

End Namespace
