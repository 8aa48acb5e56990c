' Declares update runs that are made either with or without a given connection manager.
Imports Jallavik.Framework.Data.Common.Interfaces
Imports Jallavik.Framework.Data.Sql

Namespace Entities.Interfaces
	Public Interface IDbContextFactoryUpdates
		Function RunUpdates() As Boolean
		''' <summary>
		''' The Legacy overloads also take a product name and an IAutoFixerProgress callback, and
		''' every overload returns a Boolean.
		''' </summary>
		Function RunUpdatesLegacy(ByVal sProductName As String, cAutoFixerProgress As IAutoFixerProgress) As Boolean
		Function RunUpdates(ByRef cConnectionMan As clConnectionManager) As Boolean
		Function RunUpdatesLegacy(ByRef cConnectionMan As clConnectionManager, ByVal sProductName As String, cAutoFixerProgress As IAutoFixerProgress) As Boolean

	End Interface
End Namespace
