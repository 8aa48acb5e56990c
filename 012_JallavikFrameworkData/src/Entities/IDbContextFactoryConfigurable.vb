' Extends Entity Framework's IDbContextFactory with Create overloads that pick the connection by
' string key or by connection manager.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports Jallavik.Framework.Data.Sql

Namespace Entities
	''' <summary>
	''' Because TContext is covariant (Out), a factory of a derived context can be used where a
	''' factory of its base context type is expected.
	''' </summary>
	Public Interface IDbContextFactoryConfigurable(Of Out TContext As DbContext)
		Inherits IDbContextFactory(Of TContext)

		''' <summary>
		''' Both parameters are ByRef, so an implementation may replace the caller's variable.
		''' </summary>
		Function Create(ByRef sKey As String) As TContext
		Function Create(ByRef cConnectionMan As clConnectionManager) As TContext

	End Interface
End Namespace
