' Carries a field name, a proposed value and an error message through a cancelable event, so a
' handler can veto a change to that field by setting Cancel and explain why in ErrorMessage.
Namespace Data

    Public Class FieldValueCancelEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Private Shared cEmpty As FieldValueCancelEventArgs
        Private sField As String
        Private objValue As Object
        Private sErrorMessage As String

        ''' <summary>
        ''' Shadows hides the base class's Empty; the instance is built on first read and then
        ''' shared, and its properties stay writable, so changes made through Empty are seen by
        ''' every later reader.
        ''' </summary>
        Public Shared Shadows ReadOnly Property Empty As FieldValueCancelEventArgs
            Get
                If cEmpty Is Nothing Then
                    cEmpty = New FieldValueCancelEventArgs(String.Empty, Nothing)
                End If
                Return cEmpty
            End Get
        End Property

        Public Property Field As String
            Get
                Return sField
            End Get
            Set(value As String)
                sField = value
            End Set
        End Property

        Public Property Value As Object
            Get
                Return objValue
            End Get
            Set(value As Object)
                objValue = value
            End Set
        End Property

        Public Property ErrorMessage As String
            Get
                Return sErrorMessage
            End Get
            Set(value As String)
                sErrorMessage = value
            End Set
        End Property

        ''' <summary>
        ''' ErrorMessage starts as an empty string rather than Nothing, and Cancel keeps the base
        ''' default of False.
        ''' </summary>
        Public Sub New(sCampo As String, objValore As Object)
            Field = sCampo
            Value = objValore
            ErrorMessage = String.Empty
        End Sub

    End Class
End Namespace
