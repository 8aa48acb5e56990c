' TableAdapters of adrfuDataSet (the old SQL Server database "adrfu"), written from their callers: the ADRFUL
' patches of 003 (JallavikADRUpdates) fill rows by key, change them and write them back. Each adapter reads and writes
' its table through SqlClient on the connection string setting adrfuConnectionString; its INSERT, UPDATE and DELETE
' statements are built from the typed table's columns and primary key, with every value passed as a parameter.
Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace adrfuDataSetTableAdapters

    ''' <summary>Common work of the adrfu TableAdapters: one table, read with a SELECT and an optional filter, written back by key.</summary>
    <DesignerCategory("code")>
    Public MustInherit Class adrfuTableAdapterBase(Of TTable As DataTable)
        Inherits Component

        ''' <summary>
        ''' Connection is created lazily on first use, unless a caller has set one beforehand.
        ''' </summary>
        Private _connection As SqlConnection

        ''' <summary>
        ''' Each subclass names its database table. The name is inserted between brackets into every
        ''' generated statement.
        ''' </summary>
        Protected MustOverride ReadOnly Property TableName As String

        ''' <summary>
        ''' When True, every fill empties the typed table first. When False, new rows are added to
        ''' the rows already there.
        ''' </summary>
        Public Property ClearBeforeFill As Boolean = True

        Friend Property Connection As SqlConnection
            Get
                ' The connection string is read from the settings at first use, so a setting
                ' changed before that takes effect. Dispose later releases whichever connection is
                ' held at that moment.
                If _connection Is Nothing Then _connection = New SqlConnection(My.MySettings.Default.adrfuConnectionString)
                Return _connection
            End Get
            Set(value As SqlConnection)
                _connection = value
            End Set
        End Property

        Protected Function proFill(table As TTable, sWhere As String, ParamArray args() As Object) As Integer
            Using cmd As New SqlCommand("SELECT * FROM [" & TableName & "]" & If(String.IsNullOrEmpty(sWhere), String.Empty, " WHERE " & sWhere), Connection)
                For i As Integer = 0 To args.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
                Next
                Using adapter As New SqlDataAdapter(cmd)
                    If ClearBeforeFill Then table.Clear()
                    ' SqlDataAdapter.Fill opens a closed connection itself and closes it again. It
                    ' returns the number of rows added or refreshed in the table.
                    Return adapter.Fill(table)
                End Using
            End Using
        End Function

        Public Overridable Function Fill(table As TTable) As Integer
            ' Passing Nothing as the filter adds no WHERE clause, so the whole table is read.
            Return proFill(table, Nothing)
        End Function

        ''' <summary>The rows (of a table keyed by an ONU ID) whose ONU entry is not deleted.</summary>
        Protected Const cExistingONU As String = "[ID] IN (SELECT [ID] FROM [ONU] WHERE [Stato] IS NULL OR [Stato] <> 'DEL')"

        ''' <summary>The ten most recent documents (dtDoc) that are not deleted, newest first.</summary>
        Protected Function proFillRecent(table As TTable) As Integer
            ' The target table must have Stato and dtDoc columns. Only docEsenzione and docScheda
            ' call this here.
            Using cmd As New SqlCommand("SELECT TOP 10 * FROM [" & TableName & "] WHERE [Stato] IS NULL OR [Stato] <> 'DEL' ORDER BY [dtDoc] DESC", Connection)
                Using adapter As New SqlDataAdapter(cmd)
                    If ClearBeforeFill Then table.Clear()
                    Return adapter.Fill(table)
                End Using
            End Using
        End Function

        Public Overridable Function Update(table As TTable) As Integer
            ' Only added, modified and deleted rows are sent. Unchanged rows produce no command,
            ' so a table with no changes returns 0.
            Return proUpdate(table.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted))
        End Function

        Public Overridable Function Update(row As DataRow) As Integer
            Return proUpdate(New DataRow() {row})
        End Function

        Public Overridable Function Update(rows() As DataRow) As Integer
            Return proUpdate(rows)
        End Function

        Private Function proUpdate(rows() As DataRow) As Integer
            ' With nothing to write, no command is built and the database is not touched.
            If rows Is Nothing OrElse rows.Length = 0 Then Return 0
            ' The column list comes from the first row's table, so every row passed in must belong
            ' to that same table.
            Dim table As DataTable = rows(0).Table
            Dim keys As DataColumn() = table.PrimaryKey
            ' Computed columns (those with an Expression) and key columns are left out here; the
            ' keys are added first on the next line.
            Dim others As DataColumn() = table.Columns.Cast(Of DataColumn)().Where(Function(c) Not keys.Contains(c) AndAlso String.IsNullOrEmpty(c.Expression)).ToArray()
            Dim allColumns As DataColumn() = keys.Concat(others).ToArray()
            ' The typed table must declare a primary key. Each key column is compared with the
            ' row's original value, e.g. "[ID] = @Original_ID", so a row whose key was edited
            ' still finds its stored record.
            Dim sKeyWhere As String = String.Join(" AND ", keys.Select(Function(c) String.Format("[{0}] = @Original_{0}", c.ColumnName)))
            Using adapter As New SqlDataAdapter()
                ' The key columns are part of the INSERT, so the new row's key values come from
                ' the DataRow itself.
                adapter.InsertCommand = New SqlCommand(String.Format("INSERT INTO [{0}] ({1}) VALUES ({2})", TableName,
                    String.Join(", ", allColumns.Select(Function(c) "[" & c.ColumnName & "]")),
                    String.Join(", ", allColumns.Select(Function(c) "@" & c.ColumnName))), Connection)
                adapter.UpdateCommand = New SqlCommand(String.Format("UPDATE [{0}] SET {1} WHERE {2}", TableName,
                    String.Join(", ", allColumns.Select(Function(c) String.Format("[{0}] = @{0}", c.ColumnName))), sKeyWhere), Connection)
                adapter.DeleteCommand = New SqlCommand(String.Format("DELETE FROM [{0}] WHERE {1}", TableName, sKeyWhere), Connection)
                For Each c As DataColumn In allColumns
                    ' SourceColumn binds each parameter to the current value of the row being
                    ' written.
                    adapter.InsertCommand.Parameters.Add(New SqlParameter("@" & c.ColumnName, Nothing) With {.SourceColumn = c.ColumnName})
                    adapter.UpdateCommand.Parameters.Add(New SqlParameter("@" & c.ColumnName, Nothing) With {.SourceColumn = c.ColumnName})
                Next
                For Each c As DataColumn In keys
                    ' Original-version parameters carry the key as it was loaded, for the WHERE
                    ' clauses of UPDATE and DELETE.
                    adapter.UpdateCommand.Parameters.Add(New SqlParameter("@Original_" & c.ColumnName, Nothing) With {.SourceColumn = c.ColumnName, .SourceVersion = DataRowVersion.Original})
                    adapter.DeleteCommand.Parameters.Add(New SqlParameter("@Original_" & c.ColumnName, Nothing) With {.SourceColumn = c.ColumnName, .SourceVersion = DataRowVersion.Original})
                Next
                ' DbDataAdapter.Update runs INSERT, UPDATE or DELETE for each row according to its
                ' RowState. By default it accepts the changes of each row it writes, and it raises
                ' DBConcurrencyException when a command affects no rows.
                Return adapter.Update(rows)
            End Using
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' Only a connection that was actually created or set is disposed.
            If disposing AndAlso _connection IsNot Nothing Then _connection.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class ONUTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.ONUDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "ONU"
            End Get
        End Property

        ''' <summary>The ONU row with this ID, unless its Stato marks it deleted ("DEL").</summary>
        Public Overridable Function FillByID(table As adrfuDataSet.ONUDataTable, ID As Integer) As Integer
            ' The ID and the not-deleted test must both hold. A deleted entry fills nothing and
            ' returns 0.
            Return proFill(table, "[ID] = @ID AND ([Stato] IS NULL OR [Stato] <> 'DEL')", "@ID", ID)
        End Function

        ''' <summary>The ONU row with this ID, whatever its Stato.</summary>
        Public Overridable Function FillByIDAlsoDeleted(table As adrfuDataSet.ONUDataTable, ID As Integer) As Integer
            ' Unlike FillByID, this also returns an entry whose Stato is "DEL".
            Return proFill(table, "[ID] = @ID", "@ID", ID)
        End Function

        ''' <summary>The ONU rows that are not deleted.</summary>
        Public Overridable Function FillByExisting(table As adrfuDataSet.ONUDataTable) As Integer
            ' A null Stato counts as existing, just like any value other than "DEL".
            Return proFill(table, "[Stato] IS NULL OR [Stato] <> 'DEL'")
        End Function
    End Class

    Public Class CALVIVANTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.CALVIVANDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "CALVIVAN"
            End Get
        End Property

        Public Overridable Function FillByID(table As adrfuDataSet.CALVIVANDataTable, ID As Integer) As Integer
            ' Reads by ID with no Stato test, unlike the ONU FillByID.
            Return proFill(table, "[ID] = @ID", "@ID", ID)
        End Function

        Public Overridable Function FillByCALVIVAN(table As adrfuDataSet.CALVIVANDataTable, CALVIVAN As String) As Integer
            ' The value is passed as a parameter, so any CALVIVAN text, including quotes, is
            ' matched literally. A Nothing value is sent as DBNull.
            Return proFill(table, "[CALVIVAN] = @CALVIVAN", "@CALVIVAN", CALVIVAN)
        End Function
    End Class

    Public Class EtichettaTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.EtichettaDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "Etichetta"
            End Get
        End Property

        Public Overridable Function FillByID(table As adrfuDataSet.EtichettaDataTable, ID As Integer) As Integer
            ' A plain lookup by ID; the result is 0 when no row has that ID.
            Return proFill(table, "[ID] = @ID", "@ID", ID)
        End Function
    End Class

    Public Class SafetyTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.SafetyDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "Safety"
            End Get
        End Property

        Public Overridable Function FillByID(table As adrfuDataSet.SafetyDataTable, ID As Integer) As Integer
            Return proFill(table, "[ID] = @ID", "@ID", ID)
        End Function

        ''' <summary>The Safety rows of the ONU entries that are not deleted.</summary>
        Public Overridable Function FillByExisting(table As adrfuDataSet.SafetyDataTable) As Integer
            ' These rows share their ID with the ONU table and are kept only while that ONU entry
            ' is not marked "DEL".
            Return proFill(table, cExistingONU)
        End Function
    End Class

    Public Class fraBLOBTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.fraBLOBDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "fraBLOB"
            End Get
        End Property

        Public Overridable Function FillByGUID(table As adrfuDataSet.fraBLOBDataTable, GUID As Guid) As Integer
            ' Reads by the GUID column; Fill and Update come from the base class.
            Return proFill(table, "[GUID] = @GUID", "@GUID", GUID)
        End Function
    End Class

    ''' <summary>The Security rows of the ONU entries that are not deleted.</summary>
    Public Class SecurityTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.SecurityDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "Security"
            End Get
        End Property

        Public Overridable Function FillByExisting(table As adrfuDataSet.SecurityDataTable) As Integer
            ' The same ONU-based filter as SafetyTableAdapter.FillByExisting.
            Return proFill(table, cExistingONU)
        End Function
    End Class

    Public Class AziendaTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.AziendaDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "Azienda"
            End Get
        End Property

        Public Overridable Function FillByGUID(table As adrfuDataSet.AziendaDataTable, GUID As Guid) As Integer
            ' Reads the company rows by GUID.
            Return proFill(table, "[GUID] = @GUID", "@GUID", GUID)
        End Function
    End Class

    Public Class docRicercaTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.docRicercaDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "docRicerca"
            End Get
        End Property

        Public Overridable Function FillByGUID(table As adrfuDataSet.docRicercaDataTable, GUID As Guid) As Integer
            ' Reads by GUID; this table has no Stato-based recent query here.
            Return proFill(table, "[GUID] = @GUID", "@GUID", GUID)
        End Function
    End Class

    Public Class docEsenzioneTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.docEsenzioneDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "docEsenzione"
            End Get
        End Property

        Public Overridable Function FillByGUID(table As adrfuDataSet.docEsenzioneDataTable, GUID As Guid) As Integer
            Return proFill(table, "[GUID] = @GUID", "@GUID", GUID)
        End Function

        ''' <summary>The most recent documents that are not deleted, newest first.</summary>
        Public Overridable Function FillByRecenti(table As adrfuDataSet.docEsenzioneDataTable) As Integer
            ' At most ten rows, ordered by dtDoc from the newest.
            Return proFillRecent(table)
        End Function
    End Class

    Public Class docSchedaTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.docSchedaDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "docScheda"
            End Get
        End Property

        Public Overridable Function FillByGUID(table As adrfuDataSet.docSchedaDataTable, GUID As Guid) As Integer
            ' Reads by GUID; FillByRecenti below uses the same recent query as docEsenzione.
            Return proFill(table, "[GUID] = @GUID", "@GUID", GUID)
        End Function

        ''' <summary>The most recent documents that are not deleted, newest first.</summary>
        Public Overridable Function FillByRecenti(table As adrfuDataSet.docSchedaDataTable) As Integer
            ' Shares proFillRecent, so the same TOP 10 limit and "DEL" exclusion apply.
            Return proFillRecent(table)
        End Function
    End Class

    ''' <summary>
    ''' Only the inherited full Fill and Update are available for this table.
    ''' </summary>
    Public Class fraVersioneTableAdapter
        Inherits adrfuTableAdapterBase(Of adrfuDataSet.fraVersioneDataTable)

        Protected Overrides ReadOnly Property TableName As String
            Get
                Return "fraVersione"
            End Get
        End Property
    End Class

End Namespace

Namespace My

    Partial Public NotInheritable Class MySettings

        ''' <summary>
        ''' The adrfu database that the adrfuDataSet TableAdapters open (SQL Server); the program (or a test) points
        ''' them at its database with My.MySettings.Default("adrfuConnectionString") = "...".
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=.\SQLEXPRESS;Initial Catalog=adrfu;Integrated Security=True")>
        Public ReadOnly Property adrfuConnectionString() As String
            Get
                ' The value comes from the configuration file, or from the default in the
                ' attribute above when the configuration does not set it.
                Return CType(Me("adrfuConnectionString"), String)
            End Get
        End Property
    End Class

End Namespace
