' Binds a fixed argument to a two-parameter test so the pair can be passed wherever a
' single-parameter Predicate(Of T) is expected.
Namespace Jallavik.Framework.Core
    Public Delegate Function PredicateWrapperDelegate(Of T, A)(ByVal item As T, ByVal argument As A) As Boolean
    Public Class clPredicateWrapper(Of T, A)
        Private _argument As A
        Private _wrapperDelegate As PredicateWrapperDelegate(Of T, A)

        Public Sub New(ByVal argument As A, ByVal wrapperDelegate As PredicateWrapperDelegate(Of T, A))
            _argument = argument
            _wrapperDelegate = wrapperDelegate
        End Sub

        Private Function InnerPredicate(ByVal item As T) As Boolean

            Return _wrapperDelegate(item, _argument)
        End Function

        ''' <summary>
        ''' The implicit conversion returns a delegate bound to this wrapper's InnerPredicate, so
        ''' each call reuses the argument stored at construction.
        ''' </summary>
        Public Shared Widening Operator CType(ByVal wrapper As clPredicateWrapper(Of T, A)) As Predicate(Of T)
            Return AddressOf wrapper.InnerPredicate
        End Operator

    End Class
End Namespace
