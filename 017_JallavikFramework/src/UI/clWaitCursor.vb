Imports System.Drawing

Namespace Jallavik.Framework.UI

#Region "clWaitCursor"

    ''' <summary>
    ''' Turns the application-wide wait cursor on when created and off when disposed, so wrap the
    ''' work in a Using block.
    ''' </summary>
    Public Class clWaitCursor
        Implements IDisposable

        Public Property Enabled() As Boolean
            Get
                Return Application.UseWaitCursor
            End Get
            Set(Value As Boolean)
                ' Any error is swallowed, so setting Enabled never throws.
                Try
                    If Value = Application.UseWaitCursor Then Exit Property

                    Application.UseWaitCursor = Value

                    ' Need to send the WM_SETCURSOR message to make this work...
                    Dim frm As Form = Form.ActiveForm
                    If frm Is Nothing OrElse frm.Handle = New IntPtr(1) Then Exit Property
                    NativeMethods.SendMessage(frm.Handle, &H20UI, frm.Handle, New IntPtr(1))
                Catch ex As Exception
                End Try
            End Set
        End Property

        ' // Create a new instance of Cursor on initialization
        Public Sub New()
            Enabled = True
        End Sub

        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The flag is global and not counted: disposing one of two overlapping instances turns
            ' the cursor off for both.
            If Not Me.disposedValue Then
                ' // On finalize, just reset the cursor
                Enabled = False
            End If
            Me.disposedValue = True


        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class

#End Region
End Namespace
