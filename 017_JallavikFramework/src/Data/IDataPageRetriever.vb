' Contract for fetching rows page by page as a DataTable, given a starting boundary and page size.
Imports System.Data


Namespace Jallavik.Framework.Data

    Public Interface IDataPageRetriever

#Region " METHODS "

        Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable

#End Region

    End Interface

End Namespace
