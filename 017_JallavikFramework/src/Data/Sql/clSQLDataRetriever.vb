' Supplies paged rows, a total row count and column schema from a SQL Server table to the
' absDataRetriever base. The base's TableName, SelectFields, OrderBY and WhereADD fragments are
' pasted into SQL text. Connections, commands and adapters come from the shared SQLClient
' DataToolsFactory fetched in the constructor. Row count, columns and the column-name list are
' computed on first read and cached in the base properties, each opening its own connection.
Imports System.Data
Imports System.Data.Common
Imports System.Globalization

Namespace Jallavik.Framework.Data.Sql
    ''' <summary>
    ''' Provides methods for retrieving data from a SQL Server database
    ''' </summary>
    Public Class clSQLDataRetriever
        Inherits absDataRetriever

#Region "Private Members"
        ''' <summary>
        ''' The shared SQLClient instance, so Activate maps DbConnection to SqlConnection, DbCommand
        ''' to SqlCommand and so on.
        ''' </summary>
        Private factory As DataToolsFactory
#End Region

#Region "Protected Constants"
        ''' <summary>
        ''' Mask used to build select query
        ''' </summary>
        ''' <remarks></remarks>
        Protected Const PAGINATION_QUERY_MASK As String =
            "SELECT RowNum, {0} FROM (SELECT ROW_NUMBER() OVER ({1}) AS RowNum, {2} FROM {3} {4}) AS {5} WHERE RowNum > {6} AND RowNum <= {7}"
#End Region

#Region "Public Properties"
        Private sConnectionString As String
        Public Property ConnectionString() As String
            Get
                Return sConnectionString
            End Get
            Protected Set(value As String)
                sConnectionString = value
            End Set
        End Property
#End Region

#Region "Public Methods"
        Public Overrides Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable
            Dim dt As DataTable = New DataTable
            ' With lowerPageBoundary 100 and rowsPerPage 25 the filter becomes RowNum > 100 AND
            ' RowNum <= 125, i.e. rows 101 to 125. The subquery alias is the text after the last
            ' dot, e.g. "dbo.Orders" gives "Orders", and a name with no dot is used whole. OrderBY
            ' fills the OVER clause, so it carries the ORDER BY keyword itself.
            Dim sCommand As String = String.Format(PAGINATION_QUERY_MASK, SelectFields, OrderBY, SelectFields, TableName, WhereADD, TableName.Substring(TableName.LastIndexOf("."c) + 1), lowerPageBoundary, lowerPageBoundary + rowsPerPage)
            ' A single argument selects the connection-string constructor of the mapped connection
            ' type.
            Using dbConn As DbConnection = factory.Activate(Of DbConnection)(ConnectionString)
                dbConn.Open()
                ' Two arguments select the (command text, connection) constructor.
                Using dbCmd As DbCommand = factory.Activate(Of DbCommand)(sCommand, dbConn)
                    ' One hour, in seconds, to allow slow pages on large tables.
                    dbCmd.CommandTimeout = 3600
                    Using da As DbDataAdapter = factory.Activate(Of DbDataAdapter)()
                        da.SelectCommand = dbCmd
                        dt.Locale = CultureInfo.InvariantCulture
                        da.Fill(dt)
                    End Using
                End Using
                ' Closing explicitly before the Using block disposes the connection; disposal
                ' would also close it.
                If dbConn.State = ConnectionState.Open Then
                    dbConn.Close()
                End If
            End Using
            Return dt
        End Function

#Region "Overriden Properties"
        Public Overrides Property RowCount() As Integer
            Get
                ' A negative base value means not yet counted. The first read runs COUNT(*) with
                ' the same WHERE text and caches the result.
                If MyBase.RowCount < 0 Then
                    Dim iCount As Integer = Integer.MinValue
                    Try
                        Using conn As DbConnection = factory.Activate(Of DbConnection)(ConnectionString)
                            conn.Open()
                            Using cmd As DbCommand = factory.Activate(Of DbCommand)(String.Format("SELECT COUNT (*) FROM {0} {1} ", TableName, WhereADD), conn)
                                iCount = CInt(cmd.ExecuteScalar())
                            End Using
                            If conn.State = ConnectionState.Open Then
                                conn.Close()
                            End If
                        End Using
                    Catch ex As Exception
                        ' Rethrowing leaves the base value negative, so the next read tries the
                        ' count again.
                        Throw
                    End Try
                    MyBase.RowCount = iCount
                End If
                Return MyBase.RowCount
            End Get
            Protected Set(value As Integer)
                MyBase.RowCount = value
            End Set
        End Property

        Protected Overrides Property Columns() As DataColumnCollection
            Get
                ' FillSchema with SchemaType.Source reads column metadata without fetching rows.
                If MyBase.Columns Is Nothing Then
                    Dim oCols As DataColumnCollection = Nothing
                    Try
                        Using conn As DbConnection = factory.Activate(Of DbConnection)(ConnectionString)
                            conn.Open()
                            Using cmd As DbCommand = factory.Activate(Of DbCommand)(String.Format("SELECT {0} FROM {1} {2} ", SelectFields, TableName, WhereADD), conn)
                                Using da As DbDataAdapter = factory.Activate(Of DbDataAdapter)()
                                    da.SelectCommand = cmd
                                    Using dt As DataTable = New DataTable()
                                        dt.Locale = CultureInfo.InvariantCulture
                                        da.FillSchema(dt, SchemaType.Source)
                                        ' The collection is kept after the table is disposed and
                                        ' is cached in the base property.
                                        oCols = dt.Columns
                                    End Using
                                End Using
                            End Using
                            If conn.State = ConnectionState.Open Then
                                conn.Close()
                            End If
                        End Using
                    Catch ex As Exception
                        ' Any failure yields Nothing, which is cached; because the check is Is
                        ' Nothing, the next read queries again.
                        oCols = Nothing
                    End Try
                    MyBase.Columns = oCols
                End If
                Return MyBase.Columns
            End Get
            Set(value As DataColumnCollection)
                MyBase.Columns = value
            End Set
        End Property

        Protected Overrides Property CommaSeparatedListOfColumnNames() As String
            Get
                ' An empty or Nothing value is rebuilt from Columns, e.g. columns Id and Name give
                ' "Id, Name".
                If String.IsNullOrEmpty(MyBase.CommaSeparatedListOfColumnNames) Then
                    Dim sb As System.Text.StringBuilder = Nothing
                    Try
                        For Each col As DataColumn In Columns
                            If sb Is Nothing Then
                                sb = New System.Text.StringBuilder(col.ColumnName)
                            Else
                                sb.AppendFormat(", {0}", col.ColumnName)
                            End If
                        Next
                    Catch ex As Exception
                        ' If Columns is Nothing, the loop throws and an empty string is cached,
                        ' which is rebuilt on the next read.
                        sb = Nothing
                    End Try
                    MyBase.CommaSeparatedListOfColumnNames = If((sb Is Nothing), String.Empty, sb.ToString())
                End If
                Return MyBase.CommaSeparatedListOfColumnNames
            End Get
            Set(value As String)
                MyBase.CommaSeparatedListOfColumnNames = value
            End Set
        End Property
#End Region
#End Region

#Region "Constructor"
        Public Sub New(ByVal sConnectionStringNEW As String, ByVal sTableNameNEW As String)
            MyBase.New(sTableNameNEW)
            ' Current(SQLClient) initializes the shared factory with the built-in SqlClient types,
            ' so no provider file is needed.
            factory = DataToolsFactory.Current(enDBMSTypes.SQLClient)
            ConnectionString = sConnectionStringNEW
        End Sub
#End Region

    End Class
End Namespace
