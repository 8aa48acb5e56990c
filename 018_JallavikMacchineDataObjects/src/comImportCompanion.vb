Imports System.Data.SqlClient
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

''' <summary>
''' Adds import handling to the data objects that the import windows run (frmImportNorma, the machine import through
''' WinManager.OpenPerfImport): an import command writes into the database the rows of its dsExternal, the exchange
''' file read by LoadFile. With a key, the row of that GUID (in the command's first child table, else in any table of
''' the file: a machine's GUID for FascicoloTecnico) with every row that hangs from it in the file and every row these
''' hang from (a machine's project and company, the statistics of each row); with no key, every row of that table with
''' the rows it hangs from. A row is written with the columns its database table has; one whose key is already in the
''' database is left as it is; a user's row whose company (Societa) is not in the database takes the current one. A simulation writes nothing.
''' </summary>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doNorma")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doMacchina")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doFraBLOB")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doRelRTFAllegato")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doPericolo")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doCartello")>
Public Class comImportCompanion
    Implements IDataObjectCompanion

    Public ReadOnly Property BeforeFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeFillDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BeforeUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeUpdateDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BeforeExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeExecuteDelegate
        Get
            If command IsNot Nothing AndAlso Not command.Canceled AndAlso DataObjectCommandHelper.IsImportInterface(command) Then Return AddressOf BeforeExecute
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterFillDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterUpdateDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterExecuteDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Order(sDelegateName As String) As Byte Implements IDataObjectCompanion.Order
        Get
            Return 2
        End Get
    End Property

    ''' <summary>Writes the rows of the command's file that its table and key name (see the class).</summary>
    Public Sub BeforeExecute(sender As IDataObject, e As DataObjectEventArgs)
        Dim cImporter As ICommandImporter = DirectCast(e.Command, ICommandImporter)
        Dim dsExt As DataSet = cImporter.dsExternal
        Dim sTable As String = e.Command.ChildTables(0)
        If dsExt Is Nothing OrElse Not dsExt.Tables.Contains(sTable) Then Return

        Try
            cImporter.OperationState = enImpExpOperationState.ProcessingData
            Dim lisRows As New List(Of DataRow)
            If TypeOf e.Command.KeyValue Is Guid Then
                Dim gKey As Guid = DirectCast(e.Command.KeyValue, Guid)
                Dim rowKey As DataRow = Nothing
                For Each dt As DataTable In {dsExt.Tables(sTable)}.Concat(dsExt.Tables.Cast(Of DataTable)())
                    If rowKey Is Nothing AndAlso Not dt.TableName.EndsWith("View") AndAlso dt.Columns.Contains("GUID") Then
                        rowKey = dt.Select(String.Format("GUID = '{0}'", gKey)).FirstOrDefault()
                    End If
                Next
                If rowKey IsNot Nothing Then priAddWithChildren(rowKey, lisRows)
            Else
                lisRows.AddRange(dsExt.Tables(sTable).Rows.Cast(Of DataRow)())
            End If
            For Each row As DataRow In lisRows.ToArray()
                priAddParents(row, lisRows)
            Next

            Dim iWritten As Integer = 0
            Using cnt As New SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("comImportCompanion").ConnectionString)
                cnt.Open()
                Using trn As SqlTransaction = cnt.BeginTransaction()
                    Dim dicColumns As New Dictionary(Of String, List(Of String))
                    For Each row As DataRow In lisRows
                        If e.Command.Canceled Then Exit For
                        If priWrite(cnt, trn, row, dicColumns) Then iWritten += 1
                    Next
                    If cImporter.IsSimulation OrElse e.Command.Canceled Then trn.Rollback() Else trn.Commit()
                End Using
            End Using
            BaseApp.Current.GlobalLogger.AppendFormatLine("Import", enGlobalLoggerSeverity.DBGDebug, "{0}: {1} rows of {2} written.", e.Command.Name, iWritten, lisRows.Count)
            If Not e.Command.Canceled Then cImporter.OperationState = enImpExpOperationState.Completed

        Catch ex As Exception
            e.Command.LastException = ex
            BaseApp.Current.GlobalLogger.Append("Import", enGlobalLoggerSeverity.Critical, ex)
            cImporter.OperationState = enImpExpOperationState.Aborted
        End Try
    End Sub

    ''' <summary>The row and, once each, every row of the file that hangs from it (its tables' child relations).</summary>
    Private Shared Sub priAddWithChildren(ByVal row As DataRow, ByVal lisRows As List(Of DataRow))
        If lisRows.Contains(row) Then Return
        lisRows.Add(row)
        For Each rel As DataRelation In row.Table.ChildRelations
            If Not rel.ChildTable.TableName.EndsWith("View") Then
                For Each rowChild As DataRow In row.GetChildRows(rel)
                    priAddWithChildren(rowChild, lisRows)
                Next
            End If
        Next
    End Sub

    ''' <summary>Every row of the file that the row hangs from (its table's parent relations), before the rows already listed.</summary>
    Private Shared Sub priAddParents(ByVal row As DataRow, ByVal lisRows As List(Of DataRow))
        For Each rel As DataRelation In row.Table.ParentRelations
            If Not rel.ParentTable.TableName.EndsWith("View") Then
                For Each rowParent As DataRow In row.GetParentRows(rel)
                    If Not lisRows.Contains(rowParent) Then
                        lisRows.Insert(0, rowParent)
                        priAddParents(rowParent, lisRows)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inserts the row into its database table with the columns that table has (read once per table into dicColumns),
    ''' unless a row of the same key is there; True when it was inserted.
    ''' </summary>
    Private Shared Function priWrite(ByVal cnt As SqlConnection, ByVal trn As SqlTransaction, ByVal row As DataRow, ByVal dicColumns As Dictionary(Of String, List(Of String))) As Boolean
        Dim sTable As String = row.Table.TableName
        If Not dicColumns.ContainsKey(sTable) Then
            Using cmd As New SqlCommand(String.Format("SELECT * FROM [dbo].[{0}] WHERE 1 = 0", sTable), cnt, trn)
                Using rdr As SqlDataReader = cmd.ExecuteReader()
                    dicColumns(sTable) = Enumerable.Range(0, rdr.FieldCount).Select(Function(i) rdr.GetName(i)).ToList()
                End Using
            End Using
        End If
        ' A row of a company of the user's (GUIDP_Societa, not a system one) whose company is not in this database takes
        ' this database's own, as a new one does (frmProAzienda): the source database's company is not here.
        Dim oSocieta As Object = Nothing
        If dicColumns(sTable).Contains("GUIDP_Societa") AndAlso Not (row.Table.Columns.Contains("SYS") AndAlso Not row.IsNull("SYS") AndAlso CBool(row("SYS"))) Then
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM [dbo].[Societa] WHERE [GUID] = @s", cnt, trn)
                cmd.Parameters.AddWithValue("@s", If(row.Table.Columns.Contains("GUIDP_Societa"), row("GUIDP_Societa"), DBNull.Value))
                If CInt(cmd.ExecuteScalar()) = 0 Then oSocieta = BaseApp.Current.GlobalGUID("Societa")
            End Using
        End If
        Dim lisColumns As List(Of String) = dicColumns(sTable).Where(Function(c) (row.Table.Columns.Contains(c) AndAlso Not row.IsNull(c)) OrElse (c = "GUIDP_Societa" AndAlso oSocieta IsNot Nothing)).ToList()
        Dim lisKey As List(Of String) = row.Table.PrimaryKey.Select(Function(c) c.ColumnName).ToList()

        If lisKey.Count > 0 Then
            Using cmd As New SqlCommand(String.Format("SELECT COUNT(*) FROM [dbo].[{0}] WHERE {1}", sTable, String.Join(" AND ", lisKey.Select(Function(c, i) String.Format("[{0}] = @k{1}", c, i)))), cnt, trn)
                For i As Integer = 0 To lisKey.Count - 1
                    cmd.Parameters.AddWithValue("@k" & i, row(lisKey(i)))
                Next
                If CInt(cmd.ExecuteScalar()) > 0 Then Return False
            End Using
        End If
        Using cmd As New SqlCommand(String.Format("INSERT INTO [dbo].[{0}] ({1}) VALUES ({2})", sTable,
                                                  String.Join(", ", lisColumns.Select(Function(c) "[" & c & "]")),
                                                  String.Join(", ", lisColumns.Select(Function(c, i) "@p" & i))), cnt, trn)
            For i As Integer = 0 To lisColumns.Count - 1
                cmd.Parameters.AddWithValue("@p" & i, If(lisColumns(i) = "GUIDP_Societa" AndAlso oSocieta IsNot Nothing, oSocieta, row(lisColumns(i))))
            Next
            cmd.ExecuteNonQuery()
        End Using
        Return True
    End Function

End Class
