Imports Jallavik.Framework.UI.FormManager.Forms

Namespace FormManager.Events
    ''' <summary>
    ''' Events that have been created
    ''' </summary>
    ''' <typeparam name="TForm"></typeparam>
    Public Class ProCreatedEventArgs(Of TForm As {frmPro})
        Inherits FormCreatedEventArgs(Of TForm)

        ''' <summary>
        ''' Creates a new instance of the reference of the form
        ''' </summary>
        ''' <param name="cFormToBeCreated"></param>
        Public Sub New(cFormToBeCreated As TForm)
            ' The type constraint limits these arguments to frmPro forms; the base keeps the
            ' created form.
            MyBase.New(cFormToBeCreated)
        End Sub

    End Class
End Namespace
