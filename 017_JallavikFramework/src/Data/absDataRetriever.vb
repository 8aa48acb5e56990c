' Abstract base for retrievers that build SQL statement fragments for paged reads. It stores the
' select list, filter, sort column and table name, and its protected getters return them already
' wrapped in the WHERE and ORDER BY masks, using "*" and " ID " when a value is empty. Subclasses
' supply SupplyPageOfData and must assign Columns before ColumnCount is read. RowCount is only a
' stored value here, with Integer.MinValue meaning it has not been computed yet.
Imports System.Data

Namespace Jallavik.Framework.Data
  Public MustInherit Class absDataRetriever : Implements IDataPageRetrieverParameter

#Region " Constants "

    'Constants for SQL creation.

    ''' <summary>
    ''' Used to Select all Active Records.
    ''' </summary>
    Protected Const SELECT_ALL As String = "*"

    ''' <summary>
    ''' Used as the default sort column; the surrounding spaces keep it apart from the text around
    ''' it inside the masks.
    ''' </summary>
    Protected Const KEY_COL As String = " ID "

    ''' <summary>
    ''' Mask used to create a WHERE Clause for a SQL Statement.
    ''' </summary>
    Protected Const WHERE_MASK As String = " WHERE {0} "

    ''' <summary>
    ''' Mask used to create a ORDER BY Clause with one column for a SQL Statement.
    ''' </summary>
    Protected Const ORDER_MASK_1 As String = " ORDER BY {0} ASC "

    ''' <summary>
    ''' Mask used to create an ORDER BY clause with two columns
    ''' for a SQL Statement.
    ''' </summary>
    Protected Const ORDER_MASK_2 As String = " ORDER BY {0} , {1} ASC "

#End Region

    Private colColumns As DataColumnCollection
    Private sCommaSeparatedListOfColumnNames As String
    Private sSelectFields As String
    Private sWhereADD As String
    Private sOrderBY As String
    Private sOrderColumn As String
    Private sTableName As String
    ''' <summary>
    ''' Integer.MinValue marks the count as unknown, so any negative value means a subclass still
    ''' has to compute it.
    ''' </summary>
    Private iRowCount As Integer

    Protected Overridable Property Columns() As DataColumnCollection
      Get
        Return colColumns
      End Get
      Set(ByVal value As DataColumnCollection)
        colColumns = value
      End Set
    End Property

    Protected Overridable Property CommaSeparatedListOfColumnNames() As String
      Get
        Return sCommaSeparatedListOfColumnNames
      End Get
      Set(ByVal value As String)
        sCommaSeparatedListOfColumnNames = value
      End Set
    End Property

    '''<summary>
    '''absDataRetriever Constructor
    '''</summary>
    '''<remarks>
    '''Created on 07/04/2006.
    '''Last Updated on 07/04/2006.
    ''' </remarks>
    Protected Sub New(ByVal sTableNameNEW As String)
      ' TableName is overridable, so a derived override runs here before the derived constructor
      ' body and must not rely on derived fields.
      TableName = sTableNameNEW

      sSelectFields = SELECT_ALL
      sWhereADD = String.Empty
      sOrderBY = String.Empty
      sOrderColumn = KEY_COL
      iRowCount = Integer.MinValue
      colColumns = Nothing

      ' Nothing in this base fills this list; subclasses set it through the protected property.
      sCommaSeparatedListOfColumnNames = String.Empty

    End Sub


    ''' <summary>
    ''' Subclasses return rowsPerPage rows starting after the offset lowerPageBoundary.
    ''' </summary>
    Public MustOverride Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable Implements IDataPageRetriever.SupplyPageOfData

    Public Overridable Property SelectFields() As String Implements IDataPageRetrieverParameter.SelectFields
      Protected Get
        ' Both Nothing and an empty string fall back to selecting every column.
        If Not (String.IsNullOrEmpty(sSelectFields)) Then
          Return sSelectFields
        Else
          Return SELECT_ALL
        End If
      End Get
      Set(ByVal value As String)
        sSelectFields = value
      End Set
    End Property

    Public Overridable Property WhereADD() As String Implements IDataPageRetrieverParameter.WhereADD
      Protected Get
        If Not (String.IsNullOrEmpty(sWhereADD)) Then
          ' A filter of "Active = 1" gives " WHERE Active = 1 "; an empty filter gives no clause
          ' at all.
          Return String.Format(WHERE_MASK, sWhereADD)
        Else
          Return String.Empty
        End If
      End Get
      Set(ByVal value As String)
        ' Changing the filter resets a RowCount that was already computed.
        If (sWhereADD <> value) Then iRowCount = Integer.MinValue
        sWhereADD = value
      End Set
    End Property

    Public Overridable Property OrderBY() As String Implements IDataPageRetrieverParameter.OrderBY
      Protected Get
        If (String.IsNullOrEmpty(sOrderBY) = False) Then
          ' Given "Name" and the default column, this gives " ORDER BY Name ,  ID  ASC ", where
          ' ASC applies only to the second column.
          Return String.Format(ORDER_MASK_2, sOrderBY, DefaultOrderColumn)
        Else
          ' With no explicit sort, this gives " ORDER BY  ID  ASC ", so output is always ordered.
          Return String.Format(ORDER_MASK_1, DefaultOrderColumn)
        End If
      End Get
      Set(ByVal value As String)
        sOrderBY = value
      End Set
    End Property

    Public Overridable Property DefaultOrderColumn() As String Implements IDataPageRetrieverParameter.DefaultOrderColumn
      Protected Get
        If Not (String.IsNullOrEmpty(sOrderColumn)) Then
          Return sOrderColumn
        Else
          Return KEY_COL
        End If
      End Get
      Set(ByVal value As String)
        sOrderColumn = value
      End Set
    End Property

    Public Overridable Property TableName() As String Implements IDataPageRetrieverParameter.TableName
      Get
        Return sTableName
      End Get
      Protected Set(ByVal value As String)
        sTableName = value
      End Set
    End Property

    Public Overridable Property RowCount() As Integer Implements IDataPageRetrieverParameter.RowCount
      Get
        ' Returns the stored value without computing anything; subclasses fill it through the
        ' protected setter.
        Return iRowCount
      End Get
      Protected Set(ByVal value As Integer)
        iRowCount = value
      End Set
    End Property

    Public Overridable ReadOnly Property ColumnCount() As Integer Implements IDataPageRetrieverParameter.ColumnCount
      Get
        ' The constructor leaves Columns as Nothing, so this throws until a subclass assigns it.
        Return Columns.Count
      End Get
    End Property

  End Class
End Namespace
