' The page cache of the grids in virtual mode (ucGrdONU, ucGrdCALVIVAN). It keeps two pages of rows from an
' IDataPageRetriever and reads a new page when a row outside them is asked for.
Imports Jallavik.Framework.Data

Namespace Core.UI.Grid

    Public Class clCache

        Private Structure DataPage
            Public Table As DataTable
            Public LowestIndex As Integer
            Public HighestIndex As Integer

            Public Sub New(ByVal table As DataTable, ByVal rowIndex As Integer, ByVal rowsPerPage As Integer)
                Me.Table = table
                Me.LowestIndex = (rowIndex \ rowsPerPage) * rowsPerPage
                Me.HighestIndex = Me.LowestIndex + rowsPerPage - 1
            End Sub
        End Structure

        Private ReadOnly cRetriever As IDataPageRetriever
        Private ReadOnly iRowsPerPage As Integer
        Private arrPages(1) As DataPage

        Public Sub New(ByVal retriever As IDataPageRetriever, ByVal rowsPerPage As Integer)
            Me.cRetriever = retriever
            Me.iRowsPerPage = rowsPerPage
            For i As Integer = 0 To 1
                arrPages(i) = New DataPage(retriever.SupplyPageOfData(i * rowsPerPage, rowsPerPage), i * rowsPerPage, rowsPerPage)
            Next
        End Sub

        ''' <summary>
        ''' The value of a cell: from a cached page, or from the page that is read in place of the one farther away.
        ''' </summary>
        Public Function RetrieveElement(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Object
            For Each page As DataPage In arrPages
                If rowIndex >= page.LowestIndex AndAlso rowIndex <= page.HighestIndex Then
                    Return priCell(page, rowIndex, columnIndex)
                End If
            Next
            Dim iReplace As Integer = If(Math.Abs(rowIndex - arrPages(0).LowestIndex) > Math.Abs(rowIndex - arrPages(1).LowestIndex), 0, 1)
            Dim iLowest As Integer = (rowIndex \ iRowsPerPage) * iRowsPerPage
            arrPages(iReplace) = New DataPage(cRetriever.SupplyPageOfData(iLowest, iRowsPerPage), rowIndex, iRowsPerPage)
            Return priCell(arrPages(iReplace), rowIndex, columnIndex)
        End Function

        Private Shared Function priCell(ByVal page As DataPage, ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Object
            Dim iRow As Integer = rowIndex - page.LowestIndex
            If page.Table Is Nothing OrElse iRow >= page.Table.Rows.Count Then Return Nothing
            ' An empty cell comes back as Nothing, as the grids read it (CellValueNeeded, the selection details)
            Dim oValue As Object = page.Table.Rows(iRow)(columnIndex)
            Return If(Convert.IsDBNull(oValue), Nothing, oValue)
        End Function

    End Class

End Namespace
