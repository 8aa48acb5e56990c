' Declares two overloads each of RunUpdatesLegacy and RunUpdates: one uses a default connection
' manager, the other takes one explicitly.
Imports Jallavik.Framework.Data.Sql

Namespace Entities
    Public Interface IDbContextFactoryUpdates
        Function RunUpdatesLegacy(ByVal sProductName As String) As Boolean
        Function RunUpdatesLegacy(ByRef cConnectionMan As clConnectionManager, ByVal sProductName As String) As Boolean
        Function RunUpdates() As Boolean
        Function RunUpdates(ByRef cConnectionMan As clConnectionManager) As Boolean
    End Interface
End Namespace
