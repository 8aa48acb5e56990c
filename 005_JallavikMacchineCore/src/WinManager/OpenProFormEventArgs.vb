' Extends the open-document event arguments with a dialog result that a handler can set, so the
' caller can read how the form was closed. FormResult starts as DialogResult.None, and stays that
' way if no handler sets it. Each constructor only passes its object name, parent name and GUID to
' the matching base constructor.
Imports System.Windows.Forms

Namespace WinManager

    Public Class OpenProFormEventArgs
        Inherits OpenDocFormEventArgs

        Private iFormResult As DialogResult = DialogResult.None
        Public Overridable Property FormResult() As DialogResult
            Get
                Return iFormResult
            End Get
            Set(ByVal sNewValue As DialogResult)
                iFormResult = sNewValue
            End Set
        End Property

        Public Sub New(ByVal sMyObject As String)
            MyBase.New(sMyObject)
        End Sub

        Public Sub New(ByVal sMyObject As String, ByVal gMyGUID As Guid)
            MyBase.New(sMyObject, gMyGUID)
        End Sub
        Public Sub New(ByVal sMyObject As String, ByVal sMyObjectParent As String)
            MyBase.New(sMyObject, sMyObjectParent)
        End Sub
        Public Sub New(ByVal sMyObject As String, ByVal sMyObjectParent As String, ByVal gMyGUID As Guid)
            MyBase.New(sMyObject, sMyObjectParent, gMyGUID)
        End Sub
    End Class
End Namespace
