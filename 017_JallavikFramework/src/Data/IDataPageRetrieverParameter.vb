Namespace Jallavik.Framework.Data

    ''' <summary>
    ''' A page retriever that also reports how many columns a page has.
    ''' </summary>
    Public Interface IDataPageRetrieverParameter
        Inherits IDataPageRetriever

#Region " PROPERTIES "

        ReadOnly Property ColumnCount As Integer

#End Region

    End Interface

End Namespace
