' Contract for a string key-value store with Get, Put and a Resolve lookup by key.
Option Strict On

Namespace Navajo.Uri
  Public Interface IResolver
    Function Resolve(ByVal sKey As String) As String
    Function [Get](ByVal sKey As String) As String
    Sub Put(ByVal sKey As String, ByVal sValue As String)
  End Interface
End Namespace
