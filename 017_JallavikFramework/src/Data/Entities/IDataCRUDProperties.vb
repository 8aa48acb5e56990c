' Defines a contract exposing the current entity, a connection key string and a typed Entity
' Framework DbContext.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Namespace Jallavik.Framework.Data.Entities
    Public Interface IDataCRUDProperties(Of TEntityBase As EntityBase, TContext As DbContext)

      Property Current() As TEntityBase

      Property ConnectionKey() As String

      Property Context() As TContext


   End Interface

End Namespace
