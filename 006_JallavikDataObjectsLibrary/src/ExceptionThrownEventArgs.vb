Imports System.Data.OleDb
Imports System.ComponentModel

''' <summary>
''' Argomenti della generazione di un'Eccezione
''' </summary>
Public Class ExceptionThrownEventArgs
    Inherits EventArgs

#Region "Fields"

    ''' <summary>
    ''' Not a CancelEventArgs, so handlers cannot cancel anything through it.
    ''' </summary>
    Private ex As Exception = Nothing

#End Region

#Region "Properties"

    Public ReadOnly Property Exception() As Exception
        Get
            Return ex
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Costruttore dell'oggetto.
    ''' </summary>
    ''' <param name="newEx">Eccezione generata</param>
    Public Sub New(ByRef newEx As Exception)
        ' Nothing is not rejected, so handlers should check Exception before using it.
        ex = newEx
    End Sub

#End Region

End Class
