Namespace Jallavik.Framework.Nduja
''' <summary>
''' Carries an exception to handlers of an error event; the instance only reads it back.
''' </summary>
Public Class ExceptionThrownEventArgs
    Inherits EventArgs

    Private ex As Exception = Nothing
    Public Sub New(ByRef newEx As Exception)
        ex = newEx
    End Sub

    Public ReadOnly Property Exception() As Exception
        Get
            Return ex
        End Get
    End Property

End Class
End Namespace
