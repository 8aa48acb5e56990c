Namespace Jallavik.Framework.Nduja
''' <summary>
''' Carries an exception to handlers of an error event; the instance only reads it back.
''' It is the framework's Core.ExceptionThrownEventArgs, so the Nduja events fit the generic
''' ExceptionThrownEventHandler.
''' </summary>
Public Class ExceptionThrownEventArgs
    Inherits Jallavik.Framework.Core.ExceptionThrownEventArgs

    Public Sub New(ByRef newEx As Exception)
        MyBase.New(newEx)
    End Sub

End Class
End Namespace
