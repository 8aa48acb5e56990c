Imports Jallavik.Framework.Data
Imports System.Data
Imports System.Linq
Imports System.Runtime.CompilerServices

Namespace Jallavik.Framework.Data.LINQ
  ''' <summary>
  ''' Pages the rows of one DataTable. WhereADD and OrderBY use DataTable.Select expression syntax,
  ''' not SQL.
  ''' </summary>
  Public Class clDataSetRetriever : Implements IDataPageRetrieverParameter

#Region " Constants "

    'Constants for SQL creation.

    ''' <summary>
    ''' Mask used to create an ORDER BY clause with two columns
    ''' for a SQL Statement.
    ''' </summary>
    Protected Const ORDER_MASK_2 As String = " {0} , {1} "

#End Region

    '''<summary>
    '''Access to the DataSet that holds the Data to be processed.
    '''</summary>
    Public Overridable Property Source() As DataSet
      Get
        Return dsSource
      End Get

      Protected Set(ByVal value As DataSet)
        If (value Is Nothing) Then Throw New ArgumentNullException("value")
        dsSource = value
      End Set
    End Property
    Private dsSource As DataSet
    Private sColumnNames As String() = Nothing
    Private sSelectFields As String
    Private sWhereADD As String
    Private sOrderBY As String
    Private sOrderColumn As String
    '''<summary>
    '''The Name of the DataTable that will be used as the Source (from the DataSet).
    '''</summary>
    Private sTableName As String

    ''' <summary>
    ''' DataTable as extracted from the DataSet (= Source.Tables(TableName)).
    ''' </summary>
    Private tableSource As DataTable = Nothing
    ''' <summary>
    ''' Any negative value means the count has not been computed yet. Integer.MinValue is the
    ''' marker.
    ''' </summary>
    Private iRowCount As Integer

    Public Overridable ReadOnly Property ColumnNames() As String()
      Get
        ' The result is cached. Setting SelectFields to a different value clears the cache.
        Select Case sColumnNames Is Nothing OrElse sColumnNames.Length = 0
          Case True
            If (String.IsNullOrEmpty(SelectFields) = False) Then
              ' Splitting on spaces and commas turns "Name, City" into {"Name", "City"}. An alias,
              ' or a column name that contains a space, becomes separate names.
              Dim sSplitChars As String() = New String(1) {" ", ","}
              sColumnNames = Me.SelectFields.Split(sSplitChars, StringSplitOptions.RemoveEmptyEntries)
            End If

            ' When SelectFields is empty or yields no names, every column of the source table is
            ' used.
            If (sColumnNames Is Nothing OrElse sColumnNames.Length = 0) Then
              Dim lisCols As New List(Of String)(tableSource.Columns.Count)
              Dim oColumn As DataColumn
              For Each oColumn In tableSource.Columns
                lisCols.Add(oColumn.ColumnName)
              Next
              sColumnNames = lisCols.ToArray
            End If
        End Select
        Return sColumnNames
      End Get
    End Property

    ''' <summary>
    ''' Constructor for <see cref="clDataSetRetriever" /> class.
    ''' </summary>
    ''' <param name="dsSourceNEW">The DataSet object that will be used as the source for this object.</param>
    ''' <param name="sTableNameNEW">Name of the DataTable containing the data that will be retrieved from.  The name cannot be null.</param>
    Public Sub New(ByVal dsSourceNEW As DataSet, ByVal sTableNameNEW As String)
      ' Source must be set first, because the TableName setter reads Source.Tables.
      Source = dsSourceNEW
      Me.TableName = sTableNameNEW

      sSelectFields = String.Empty
      sWhereADD = String.Empty
      sOrderBY = String.Empty
      sOrderColumn = String.Empty
      iRowCount = Integer.MinValue
    End Sub

    ''' <summary>
    ''' Helper function that creates a new <see cref="DataTable" /> filling it with
    ''' values from the underlying <see cref="DataSet" />.
    ''' </summary>
    ''' <param name="lowerPageBoundary">Offset after which to start reading data.</param>
    ''' <param name="rowsPerPage">Number of records to return.</param>
    Public Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable Implements IDataPageRetriever.SupplyPageOfData
      Dim retTable As DataTable = New DataTable
      retTable.Locale = Globalization.CultureInfo.InvariantCulture

      For Each col As String In ColumnNames
        ' Names missing from the source table are skipped. All columns are typed Object, so values
        ' copy without conversion.
        If (tableSource.Columns.Contains(col)) Then retTable.Columns.Add(col, GetType(Object))
      Next

      ' lowerPageBoundary is a zero-based row offset. With 20 and 10, rows at positions 20 to 29
      ' of the filtered, sorted result are returned.
      Dim resultDR As IEnumerable(Of DataRow) = _
                    tableSource.Select(WhereADD, OrderBY) _
                              .Skip(lowerPageBoundary) _
                              .Take(rowsPerPage)

      ' An empty page still returns a table that has the columns but no rows.
      If (resultDR Is Nothing OrElse resultDR.Count <= 0) Then
        Return retTable
      End If

      For Each dr As DataRow In resultDR
        Dim rowDR As DataRow = retTable.NewRow()
        For Each col As DataColumn In retTable.Columns
          ' Null source values are not assigned, so the new row keeps its default DBNull.
          If (dr.IsNull(col.ColumnName) = False) Then
            rowDR(col) = dr(col.ColumnName)
          End If
        Next
        retTable.Rows.Add(rowDR)
      Next

      Return retTable

    End Function

    Public Overridable Property SelectFields() As String Implements IDataPageRetrieverParameter.SelectFields
      Protected Get
        Return sSelectFields
      End Get
      Set(ByVal value As String)
        ' Only a real change clears the cached ColumnNames.
        If (sSelectFields = value) Then
          Exit Property
        Else
          sSelectFields = value
          sColumnNames = Nothing
        End If
      End Set
    End Property

    Public Overridable Property WhereADD() As String Implements IDataPageRetrieverParameter.WhereADD
      Protected Get
        Return sWhereADD
      End Get
      Set(ByVal value As String)
        ' Changing the filter resets a RowCount that was already computed.
        If (sWhereADD <> value) Then iRowCount = Integer.MinValue
        sWhereADD = value
      End Set
    End Property

    Public Overridable Property OrderBY() As String Implements IDataPageRetrieverParameter.OrderBY
      Protected Get
        If Not (String.IsNullOrEmpty(sOrderBY)) Then
          ' With no DefaultOrderColumn, sOrderBY is used alone. When both are empty, Select is
          ' given an empty sort.
          If (String.IsNullOrEmpty(DefaultOrderColumn)) Then Return sOrderBY
          Return String.Format(ORDER_MASK_2, sOrderBY, DefaultOrderColumn)
        Else
          Return DefaultOrderColumn
        End If
      End Get
      Set(ByVal value As String)
        sOrderBY = value
      End Set
    End Property

    Public Overridable Property DefaultOrderColumn() As String Implements IDataPageRetrieverParameter.DefaultOrderColumn
      Protected Get
        Return sOrderColumn
      End Get
      Set(ByVal value As String)
        sOrderColumn = value
      End Set
    End Property

    ''' <summary>
    ''' Name of the DataTable that will be used as the Source (from the DataSet).
    ''' </summary>
    Public Overridable Property TableName() As String Implements IDataPageRetrieverParameter.TableName
      Get
        Return sTableName
      End Get
      Protected Set(ByVal value As String)
        If (String.IsNullOrEmpty(value)) Then
          Throw New ArgumentNullException("value")
        End If
        ' Setting the same name again does not reload tableSource.
        If (sTableName <> value) Then
          ' DataSet.Tables returns Nothing for an unknown name. Later reads of tableSource then
          ' fail.
          tableSource = Source.Tables(value)
          sTableName = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets the number of Rows that match the provided search criteria.
    ''' </summary>
    ''' <value>Indication of the amount of rows.</value>
    Public Overridable Property RowCount() As Integer Implements IDataPageRetrieverParameter.RowCount
      Get
        If (iRowCount < 0) Then
          Try
            ' If Select throws, for example on a bad filter, the count stays negative and is
            ' retried on the next read.
            iRowCount = tableSource.Select(WhereADD).Length
          Catch e As Exception
            iRowCount = Integer.MinValue
          End Try
        End If
        Return iRowCount
      End Get
      Protected Set(ByVal value As Integer)
        iRowCount = value
      End Set
    End Property

    Public Overridable ReadOnly Property ColumnCount() As Integer Implements IDataPageRetrieverParameter.ColumnCount
      Get
        ' Returns Integer.MinValue when tableSource cannot be read.
        Dim iCount As Integer = Integer.MinValue

        Try
          iCount = tableSource.Columns.Count
        Catch e As Exception
          iCount = Integer.MinValue
        End Try
        Return iCount
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Extensions methods generic to all <see cref="IEnumerable" /> and collections.
  ''' </summary>
  Public Module DataSetLinqOperators
    <System.Runtime.CompilerServices.Extension()>
    Public Function CopyToDataTable(Of T)(ByVal source As IEnumerable(Of T)) As DataTable
      Return New ObjectShredder(Of T)().Shred(source, Nothing, Nothing)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CopyToDataTable(Of T)(ByVal source As IEnumerable(Of T),
                                              ByVal table As DataTable,
                                              ByVal options As LoadOption?) As DataTable
      Return New ObjectShredder(Of T)().Shred(source, table, options)
    End Function
  End Module
End Namespace
