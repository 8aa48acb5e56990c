' Used by DataSetLinqOperators.CopyToDataTable:
' fills a DataTable from a sequence of objects, one column for each public field and property.
Imports System.Reflection

Namespace Jallavik.Framework.Data.LINQ

    Public Class ObjectShredder(Of T)

        ''' <summary>
        ''' Fields of T, read once per shredder and reused for every item whose runtime type is
        ''' exactly T.
        ''' </summary>
        Private ReadOnly _fi As FieldInfo()
        ''' <summary>
        ''' Only readable properties without index parameters, because GetValue is later called with
        ''' no index arguments.
        ''' </summary>
        Private ReadOnly _pi As PropertyInfo()
        ''' <summary>
        ''' Maps each member name to its column ordinal in the table being filled; it is per
        ''' instance, so one shredder is meant to fill one table.
        ''' </summary>
        Private ReadOnly _ordinalMap As Dictionary(Of String, Integer)
        Private ReadOnly _type As Type

        Public Sub New()
            _type = GetType(T)
            _fi = _type.GetFields()
            _pi = _type.GetProperties().Where(Function(p) p.CanRead AndAlso p.GetIndexParameters().Length = 0).ToArray()
            _ordinalMap = New Dictionary(Of String, Integer)()
        End Sub

        ''' <summary>Loads the sequence into table (a new one when Nothing); options as for DataTable.LoadDataRow (Nothing adds rows).</summary>
        Public Function Shred(ByVal source As IEnumerable(Of T), ByVal table As DataTable, ByVal options As LoadOption?) As DataTable
            ' Primitives and strings have no members worth splitting, so each item becomes one row
            ' with a single "Value" column.
            If GetType(T).IsPrimitive OrElse GetType(T) Is GetType(String) Then Return ShredPrimitive(source, table, options)
            If table Is Nothing Then table = New DataTable(GetType(T).Name)
            ' Columns must exist before any row is built, because ShredObject sizes its value
            ' array from the column count.
            table = ExtendTable(table, GetType(T))
            table.BeginLoadData()
            For Each item As T In source
                Dim values As Object() = ShredObject(table, item)
                ' Without options the rows are loaded with changes accepted, so they come out
                ' Unchanged rather than Added.
                If options.HasValue Then table.LoadDataRow(values, options.Value) Else table.LoadDataRow(values, True)
            Next
            table.EndLoadData()
            Return table
        End Function

        Public Function ShredPrimitive(ByVal source As IEnumerable(Of T), ByVal table As DataTable, ByVal options As LoadOption?) As DataTable
            If table Is Nothing Then table = New DataTable(GetType(T).Name)
            If Not table.Columns.Contains("Value") Then table.Columns.Add("Value", GetType(T))
            table.BeginLoadData()
            For Each item As T In source
                ' The array spans every column; any column other than "Value" gets no value from
                ' the item.
                Dim values As Object() = New Object(table.Columns.Count - 1) {}
                values(table.Columns("Value").Ordinal) = item
                If options.HasValue Then table.LoadDataRow(values, options.Value) Else table.LoadDataRow(values, True)
            Next
            table.EndLoadData()
            Return table
        End Function

        Private Function ShredObject(ByVal table As DataTable, ByVal instance As T) As Object()
            Dim fi As FieldInfo() = _fi
            Dim pi As PropertyInfo() = _pi
            ' An item of a subtype can carry extra members, so those get columns first and its own
            ' member lists replace the cached ones of T.
            If instance.GetType() IsNot GetType(T) Then
                ExtendTable(table, instance.GetType())
                fi = instance.GetType().GetFields()
                pi = instance.GetType().GetProperties().Where(Function(p) p.CanRead AndAlso p.GetIndexParameters().Length = 0).ToArray()
            End If
            ' Sized after any extension, so ordinals of newly added columns fall inside the array.
            Dim values As Object() = New Object(table.Columns.Count - 1) {}
            For Each f As FieldInfo In fi
                values(_ordinalMap(f.Name)) = f.GetValue(instance)
            Next
            For Each p As PropertyInfo In pi
                values(_ordinalMap(p.Name)) = p.GetValue(instance, Nothing)
            Next
            Return values
        End Function

        Public Function ExtendTable(ByVal table As DataTable, ByVal type As Type) As DataTable
            For Each f As FieldInfo In type.GetFields()
                priAddColumn(table, f.Name, f.FieldType)
            Next
            For Each p As PropertyInfo In type.GetProperties().Where(Function(x) x.CanRead AndAlso x.GetIndexParameters().Length = 0)
                priAddColumn(table, p.Name, p.PropertyType)
            Next
            Return table
        End Function

        Private Sub priAddColumn(ByVal table As DataTable, ByVal name As String, ByVal colType As Type)
            ' The first member seen with a name fixes its ordinal, so a later one of the same name
            ' writes into that column.
            If _ordinalMap.ContainsKey(name) Then Return
            ' An existing column of that name is reused; otherwise Nullable(Of X) is unwrapped to
            ' X, e.g. an Integer? property gives an Int32 column.
            Dim dc As DataColumn = If(table.Columns.Contains(name), table.Columns(name), table.Columns.Add(name, If(Nullable.GetUnderlyingType(colType), colType)))
            _ordinalMap.Add(name, dc.Ordinal)
        End Sub

    End Class

End Namespace
