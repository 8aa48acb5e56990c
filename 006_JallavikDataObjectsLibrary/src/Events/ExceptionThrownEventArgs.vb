' Event arguments that carry one exception, set when constructed and exposed read-only.
Namespace Events

    Public Class ExceptionThrownEventArgs
        Inherits EventArgs

#Region "public properties"


        Public ReadOnly Property Exception() As Exception
            Get
                Return exException
            End Get
        End Property

#End Region

#Region "private variables"

        Dim exException As Exception

#End Region

#Region "constructors"

        ''' <summary>
        ''' ByRef changes nothing for the caller here, because the reference is only copied into the
        ''' field.
        ''' </summary>
        Public Sub New(ByRef exExceptionNew As Exception)
            exException = exExceptionNew
        End Sub

#End Region

    End Class

End Namespace
