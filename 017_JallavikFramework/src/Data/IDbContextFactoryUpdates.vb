' Defines Boolean-returning update routines, legacy ones keyed by product name and plain ones,
' each with an overload taking a connection manager by reference.
Namespace Jallavik.Framework.Data
   Public Interface IDbContextFactoryUpdates


      Function RunUpdatesLegacy(ByVal sProductName As String) As Boolean

      Function RunUpdatesLegacy(ByRef cConnectionMan As Sql.clConnectionManager, ByVal sProductName As String) As Boolean

      Function RunUpdates() As Boolean

      Function RunUpdates(ByRef cConnectionMan As Sql.clConnectionManager) As Boolean

   End Interface

End Namespace
