' Contract that expands a pattern string and exposes an IResolver alongside it.
Option Strict On

Namespace Navajo.Uri
  Public Interface ITemplate
    ReadOnly Property Resolver() As IResolver
    Function Expand(ByVal sPattern As String) As String
  End Interface
End Namespace
