' Serves a SQLite table page by page for a virtual data view. The constructor picks up the SQLite
' DataToolsFactory, and each query opens its own short-lived connection through it. The table
' name, select list, extra where text and ordering come from the base class. The row count, column
' schema and column-name list are computed on first read and then cached in the base class.
' SupplyPageOfData builds a LIMIT/OFFSET query around those same parts.
Imports Jallavik.Framework.Launcher
Imports System.Data.Common
Imports System.Globalization
Imports System.Text
Imports Jallavik.Framework

Namespace Jallavik.Framework.Data.Sqlite

    Public Class clSQLiteDataRetriever
        Inherits absDataRetriever


        ''' <summary>
        ''' Supplies every connection, command and adapter this class uses, so it must be set before
        ''' any query runs.
        ''' </summary>
        Private factory As DataToolsFactory


        ''' <summary>
        ''' The placeholders are the select list, table, ordering, page size and offset. The second
        ''' mask adds the WhereADD text between the table and the ordering.
        ''' </summary>
        Protected Const PAGINATION_QUERY_NOWHERE_MASK As String = "SELECT {0} FROM {1} {2} LIMIT {3} OFFSET {4}"
        Protected Const PAGINATION_QUERY_WHEREADD_MASK As String = "SELECT {0} FROM {1} {2} {3} LIMIT {4} OFFSET {5}"

        Private sConnectionString As String

        Public Property ConnectionString() As String
            Get
                Return sConnectionString
            End Get
            Protected Set(ByVal value As String)
                sConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' lowerPageBoundary is a zero-based row offset, not a page number: (40, 20) yields "LIMIT
        ''' 20 OFFSET 40", which is rows 41 to 60 in the given ordering.
        ''' </summary>
        Public Overrides Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable

            Dim rslt As New DataTable

            ' WhereADD is inserted verbatim after the table name. It therefore has to be a
            ' complete clause, including its own keyword.
            Dim sCoreQuery As String = If(String.IsNullOrEmpty(WhereADD),
                      String.Format(PAGINATION_QUERY_NOWHERE_MASK, SelectFields, TableName, OrderBY, rowsPerPage, lowerPageBoundary),
                      String.Format(PAGINATION_QUERY_WHEREADD_MASK, SelectFields, TableName, WhereADD, OrderBY, rowsPerPage, lowerPageBoundary))

            ' Create the database connection object and open the
            ' connection...
            Using oConn As DbConnection = factory.Activate(Of DbConnection)(ConnectionString)
                oConn.Open()

                ' For the query string...
                Using oSQLCommand As DbCommand = factory.Activate(Of DbCommand)(sCoreQuery, oConn)
                    ' Create the data adapter...
                    Using oDA As DbDataAdapter = factory.Activate(Of DbDataAdapter)()
                        ' And make it use our command object.
                        oDA.SelectCommand = oSQLCommand

                        ' An invariant locale keeps the DataTable's string comparisons and
                        ' formatting the same on every machine.
                        rslt.Locale = System.Globalization.CultureInfo.InvariantCulture
                        ' Fill the DataTable...
                        oDA.Fill(rslt)
                    End Using
                End Using

                ' Cleanup...
                If oConn.State = ConnectionState.Open Then
                    oConn.Close()
                End If
            End Using

            Return rslt

        End Function

        Public Overrides Property RowCount As Integer
            Get

                ' A negative count means it has not been computed. A failed query throws and leaves
                ' the count negative, so the next read runs the query again instead of keeping the
                ' failure.
                If (MyBase.RowCount < 0) Then
                    ' Row count was not computed yet, so let's get it...
                    Dim iRowCount As Integer = Int32.MinValue

                    ' The Try only rethrows, so query errors reach the caller unchanged. The
                    ' assignment below is skipped, and the count stays uncomputed.
                    Try

                        Using connect As DbConnection = factory.Activate(Of DbConnection)(ConnectionString)
                            connect.Open()
                            ' The count uses the same table and WhereADD as the page query, so the
                            ' total matches the filtered rows that SupplyPageOfData pages through.
                            Using command1 As DbCommand = factory.Activate(Of DbCommand)(String.Format("SELECT COUNT (*) FROM {0} {1} ", TableName, WhereADD), connect)
                                iRowCount = CInt(command1.ExecuteScalar)
                            End Using
                            If connect.State = ConnectionState.Open Then
                                connect.Close()
                            End If
                        End Using

                    Catch ex As Exception

                        Throw

                    End Try

                    MyBase.RowCount = iRowCount

                End If


                Return MyBase.RowCount
            End Get
            Protected Set(ByVal value As Integer)
                MyBase.RowCount = value
            End Set
        End Property

        Protected Overrides Property Columns As DataColumnCollection
            Get

                ' Nothing means the schema has not been read yet, and this is also what a failed
                ' read leaves behind, so a failure is retried on the next access.
                If (MyBase.Columns Is Nothing) Then
                    ' Columns were not detected yet, so let's get them...
                    Dim colCcolumns As DataColumnCollection = Nothing

                    Try
                        Using connect As DbConnection = factory.Activate(Of DbConnection)(ConnectionString)
                            connect.Open()
                            Using command1 As DbCommand = factory.Activate(Of DbCommand)(String.Format("SELECT {0} FROM {1} {2} ", SelectFields, TableName, WhereADD), connect)

                                Using cmd As DbDataAdapter = factory.Activate(Of DbDataAdapter)()
                                    cmd.SelectCommand = command1
                                    Using dt As DataTable = New DataTable()
                                        dt.Locale = System.Globalization.CultureInfo.InvariantCulture
                                        ' FillSchema fetches only the column definitions as the
                                        ' provider reports them, not any row data.
                                        cmd.FillSchema(dt, SchemaType.Source)
                                        colCcolumns = dt.Columns
                                    End Using
                                End Using

                            End Using
                            If connect.State = ConnectionState.Open Then
                                connect.Close()
                            End If
                        End Using

                    Catch ex As Exception

                        ' Errors are swallowed here, unlike in RowCount, so callers see Nothing
                        ' instead of an exception.
                        colCcolumns = Nothing

                    End Try

                    MyBase.Columns = colCcolumns

                End If


                Return MyBase.Columns
            End Get
            Set(ByVal value As DataColumnCollection)
                MyBase.Columns = value
            End Set
        End Property

        Protected Overrides Property CommaSeparatedListOfColumnNames As String
            Get

                ' The list is rebuilt whenever it is empty. A failed or column-less lookup
                ' therefore stores an empty string and is tried again on the next read.
                If (String.IsNullOrEmpty(MyBase.CommaSeparatedListOfColumnNames)) Then

                    Dim sBuf As StringBuilder = Nothing
                    Try

                        ' Reading Columns may trigger the schema query above. If it returns
                        ' Nothing, the loop throws and the catch turns the result into an empty
                        ' list.
                        For Each col As DataColumn In Columns
                            If sBuf Is Nothing Then
                                sBuf = New StringBuilder(col.ColumnName)
                            Else
                                ' Names after the first are joined with ", ". For example, columns
                                ' Id, Name, Age give "Id, Name, Age".
                                sBuf.AppendFormat(", {0}", col.ColumnName)
                            End If
                        Next

                    Catch ex As Exception

                        sBuf = Nothing

                    End Try

                    MyBase.CommaSeparatedListOfColumnNames = If(sBuf Is Nothing, String.Empty, sBuf.ToString)

                End If

                Return MyBase.CommaSeparatedListOfColumnNames
            End Get
            Set(ByVal value As String)
                MyBase.CommaSeparatedListOfColumnNames = value
            End Set
        End Property

        Public Sub New(ByVal sConnectionStringNEW As String, ByVal sTableNameNEW As String)
            MyBase.New(sTableNameNEW)
            ' The factory is assigned before the connection string, and the connection string has
            ' no effect until a query actually runs.
            factory = DataToolsFactory.Current(enDBMSTypes.SQLite)
            ConnectionString = sConnectionStringNEW
        End Sub
    End Class

End Namespace
