' Extends IDbContextFactory with Create overloads taking a key or a connection manager; both are
' ByRef, so implementations may reassign the caller's variable.
Imports System.Data.Common
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Namespace Jallavik.Framework.Data
    Public Interface IDbContextFactoryConfigurable(Of Out TContext As DbContext)
        Inherits IDbContextFactory(Of TContext)


        Function Create(ByRef sKey As String) As TContext

        Function Create(ByRef cConnectionMan As Sql.clConnectionManager) As TContext


    End Interface

End Namespace
