''' <summary>
''' The index that a FillIndex run builds over the records of a tree of tables (to copy, export or delete them):
''' <list type="bullet">
''' <item>IndexTable: one row per record found (table, GUID, parent GUID, the GUIDs of their copies, parent column,
''' nested-set nodes); a GUID found twice for a table is kept once;</item>
''' <item>KeyValuesTable: per table, the ";" list of the GUIDs found (Item), in the order the tables were indexed;</item>
''' <item>the replace map old GUID -> new GUID (AppendReplaceGUID, FindReplaceGUID, FindOldGUID);</item>
''' <item>GUIDCopiesTable: the copies made of each original GUID, in order (AppendCopyGUID, FindCopiesGUID);</item>
''' <item>DeleteCommandsTable: the delete statements to run, by ascending Order (AppendDeleteCommand).</item>
''' </list>
''' </summary>
Public Class clIndexDataset
    Inherits DataSet

    Private Const TABLE_INDEX As String = "Index"
    Private Const TABLE_KEYVALUES As String = "KeyValues"
    Private Const TABLE_REPLACE As String = "ReplaceGUID"
    Private Const TABLE_COPIES As String = "GUIDCopies"
    Private Const TABLE_DELETE As String = "DeleteCommands"

    ' order given to the next delete command appended without one: each one runs before those appended earlier,
    ' so the records indexed last (the children) are deleted first
    Private iNextDefaultOrder As Integer = 0

#Region " Tables "

    Public ReadOnly Property IndexTable As DataTable
        Get
            Return Me.Tables(TABLE_INDEX)
        End Get
    End Property

    Public ReadOnly Property KeyValuesTable As DataTable
        Get
            Return Me.Tables(TABLE_KEYVALUES)
        End Get
    End Property

    Public ReadOnly Property GUIDCopiesTable As DataTable
        Get
            Return Me.Tables(TABLE_COPIES)
        End Get
    End Property

    Public ReadOnly Property DeleteCommandsTable As DataTable
        Get
            Return Me.Tables(TABLE_DELETE)
        End Get
    End Property

#End Region

#Region " Key values "

    ''' <summary>
    ''' The ";" list of the GUIDs indexed for a table, Nothing when none.
    ''' </summary>
    Default Public Property Item(sTableName As String) As Object
        Get
            Dim row As DataRow = Me.KeyValuesTable.Rows.Find(sTableName)
            Return If(row Is Nothing OrElse row.IsNull("KeyValue"), Nothing, row("KeyValue"))
        End Get
        Set(value As Object)
            Dim row As DataRow = Me.KeyValuesTable.Rows.Find(sTableName)

            If row Is Nothing Then
                row = Me.KeyValuesTable.NewRow
                row("TableName") = sTableName
                row("KeyValue") = If(value, DBNull.Value)
                Me.KeyValuesTable.Rows.Add(row)
            Else
                row("KeyValue") = If(value, DBNull.Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The GUID of the last record indexed for a table, Guid.Empty when none.
    ''' </summary>
    Public Function GetLastItemGUID(sTableName As String) As Guid
        Dim rows() As DataRow = Me.IndexTable.Select(String.Format("TableName = '{0}'", sTableName.Replace("'", "''")), "InternalID DESC")
        Return If(rows.Length = 0, Guid.Empty, CType(rows(0)("GUID"), Guid))
    End Function

#End Region

#Region " Index "

    Public Sub AddIndexRow(gGUID As Guid, gGUIDP As Guid, gGUIDNew As Guid, sParentColumn As String, sTableName As String)
        Me.AddIndexRow(gGUID, gGUIDP, gGUIDNew, gGUIDP, sParentColumn, sTableName)
    End Sub

    Public Sub AddIndexRow(gGUID As Guid, gGUIDP As Guid, gGUIDNew As Guid, gGUIDPNew As Guid, sParentColumn As String, sTableName As String)
        Me.priAddIndexRow(gGUID, gGUIDP, Nothing, Nothing, gGUIDNew, gGUIDPNew, sParentColumn, sTableName)
    End Sub

    Public Sub AddIndexRow(gGUID As Guid, gGUIDP As Guid, iNodoSX As Integer, iNodoDX As Integer, gGUIDNew As Guid, gGUIDPNew As Guid, sParentColumn As String, sTableName As String)
        Me.priAddIndexRow(gGUID, gGUIDP, iNodoSX, iNodoDX, gGUIDNew, gGUIDPNew, sParentColumn, sTableName)
    End Sub

    Private Sub priAddIndexRow(gGUID As Guid, gGUIDP As Guid, objNodoSX As Object, objNodoDX As Object, gGUIDNew As Guid, gGUIDPNew As Guid, sParentColumn As String, sTableName As String)
        If Me.IndexTable.Rows.Find(New Object() {sTableName, gGUID}) IsNot Nothing Then Exit Sub

        Dim row As DataRow = Me.IndexTable.NewRow
        row("TableName") = sTableName
        row("GUID") = gGUID
        row("GUIDP") = gGUIDP
        row("GUIDNew") = gGUIDNew
        row("GUIDPNew") = gGUIDPNew
        row("ParentColumn") = sParentColumn
        row("NodoSX") = If(objNodoSX, DBNull.Value)
        row("NodoDX") = If(objNodoDX, DBNull.Value)
        Me.IndexTable.Rows.Add(row)
    End Sub

#End Region

#Region " Replace and copies "

    ''' <summary>
    ''' Records that gGUIDNew replaces gGUIDOld; the first replacement recorded for a GUID stays.
    ''' </summary>
    Public Sub AppendReplaceGUID(gGUIDOld As Guid, gGUIDNew As Guid)
        Dim table As DataTable = Me.Tables(TABLE_REPLACE)

        If table.Rows.Find(gGUIDOld) Is Nothing Then
            table.Rows.Add(gGUIDOld, gGUIDNew)
        End If
    End Sub

    ''' <summary>
    ''' The GUID that replaces gGUIDOld; gGUIDOld itself when nothing replaces it, so a reference to a record
    ''' outside the index stays as it is.
    ''' </summary>
    Public Function FindReplaceGUID(gGUIDOld As Guid) As Guid
        Dim row As DataRow = Me.Tables(TABLE_REPLACE).Rows.Find(gGUIDOld)
        Return If(row Is Nothing, gGUIDOld, CType(row("GUIDNew"), Guid))
    End Function

    ''' <summary>
    ''' The GUID that gGUIDNew replaced, Guid.Empty when it replaced none.
    ''' </summary>
    Public Function FindOldGUID(gGUIDNew As Guid) As Guid
        Dim rows() As DataRow = Me.Tables(TABLE_REPLACE).Select(String.Format("GUIDNew = '{0}'", gGUIDNew))
        Return If(rows.Length = 0, Guid.Empty, CType(rows(0)("GUIDOld"), Guid))
    End Function

    Public Sub AppendCopyGUID(gGUIDCopy As Guid, gGUIDOld As Guid)
        Me.GUIDCopiesTable.Rows.Add(Nothing, gGUIDOld, gGUIDCopy)
    End Sub

    ''' <summary>
    ''' The copies made of gGUIDOld, first made first; Nothing when none.
    ''' </summary>
    Public Function FindCopiesGUID(gGUIDOld As Guid) As Guid()
        Dim rows() As DataRow = Me.GUIDCopiesTable.Select(String.Format("GUIDOld = '{0}'", gGUIDOld), "InternalID ASC")
        If rows.Length = 0 Then Return Nothing
        Return rows.Select(Function(r) CType(r("GUIDCopy"), Guid)).ToArray
    End Function

#End Region

#Region " Delete commands "

    Public Sub AppendDeleteCommand(sCommand As String, sName As String)
        Me.AppendDeleteCommand(iNextDefaultOrder, sCommand, sName)
        iNextDefaultOrder -= 1
    End Sub

    Public Sub AppendDeleteCommand(iOrder As Integer, sCommand As String, sName As String)
        Me.DeleteCommandsTable.Rows.Add(iOrder, sCommand, sName)
    End Sub

#End Region

    Public Sub New()
        MyBase.New("IndexDataset")

        With Me.Tables.Add(TABLE_INDEX)
            .Columns.Add("InternalID", GetType(Integer)).AutoIncrement = True
            .Columns.Add("TableName", GetType(String))
            .Columns.Add("GUID", GetType(Guid))
            .Columns.Add("GUIDP", GetType(Guid))
            .Columns.Add("GUIDNew", GetType(Guid))
            .Columns.Add("GUIDPNew", GetType(Guid))
            .Columns.Add("ParentColumn", GetType(String))
            .Columns.Add("NodoSX", GetType(Integer))
            .Columns.Add("NodoDX", GetType(Integer))
            .PrimaryKey = New DataColumn() { .Columns("TableName"), .Columns("GUID")}
        End With
        With Me.Tables.Add(TABLE_KEYVALUES)
            .Columns.Add("InternalID", GetType(Integer)).AutoIncrement = True
            .Columns.Add("TableName", GetType(String))
            .Columns.Add("KeyValue", GetType(String))
            .PrimaryKey = New DataColumn() { .Columns("TableName")}
        End With
        With Me.Tables.Add(TABLE_REPLACE)
            .Columns.Add("GUIDOld", GetType(Guid))
            .Columns.Add("GUIDNew", GetType(Guid))
            .PrimaryKey = New DataColumn() { .Columns("GUIDOld")}
        End With
        With Me.Tables.Add(TABLE_COPIES)
            .Columns.Add("InternalID", GetType(Integer)).AutoIncrement = True
            .Columns.Add("GUIDOld", GetType(Guid))
            .Columns.Add("GUIDCopy", GetType(Guid))
        End With
        With Me.Tables.Add(TABLE_DELETE)
            .Columns.Add("Order", GetType(Integer))
            .Columns.Add("Command", GetType(String))
            .Columns.Add("Name", GetType(String))
        End With
    End Sub

End Class
