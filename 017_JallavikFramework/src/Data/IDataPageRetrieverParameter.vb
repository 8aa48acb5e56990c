Namespace Jallavik.Framework.Data

    ''' <summary>
    ''' A page retriever that also reports how many columns a page has.
    ''' </summary>
    Public Interface IDataPageRetrieverParameter
        Inherits IDataPageRetriever

#Region " PROPERTIES "

        ReadOnly Property ColumnCount As Integer

        ' The query a search engine sets before it reads the pages
        Property SelectFields As String
        Property WhereADD As String
        Property OrderBY As String
        Property DefaultOrderColumn As String
        Property TableName As String
        Property RowCount As Integer

#End Region

    End Interface

End Namespace
