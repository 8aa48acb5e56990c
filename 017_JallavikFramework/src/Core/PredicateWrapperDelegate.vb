Namespace Jallavik.Framework.Core

    ''' <summary>
    ''' Delegate for a predicate that receives an additional argument
    ''' </summary>
    Public Delegate Function PredicateWrapperDelegate(Of T, A)(ByVal item As T, ByVal argument As A) As Boolean

End Namespace
