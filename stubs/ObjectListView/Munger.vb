' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' Reads and writes a named value of a row object: a DataRowView/DataRow column, a dictionary entry,
' or a (dotted) property, field or parameterless method.

Imports System.ComponentModel
Imports System.Reflection

Namespace BrightIdeasSoftware

    ''' <summary>
    ''' Reads or writes a named value of a row object along a dotted path, but a whole column name
    ''' of a DataRow or DataRowView stays one step. A read tries a row column (the original version
    ''' if deleted), a dictionary key, a property, a public field, then a parameterless method, and
    ''' gives Nothing if none match or the path meets Nothing or DBNull. A write walks to the last
    ''' step and stores there: Nothing becomes DBNull in rows, and property and field values are
    ''' converted, or kept as they are if that fails.
    ''' </summary>
    Friend NotInheritable Class Munger

        Private Sub New()
        End Sub

        Public Shared Function GetValue(ByVal target As Object, ByVal aspectName As String) As Object
            If target Is Nothing OrElse String.IsNullOrEmpty(aspectName) Then Return Nothing
            Dim current As Object = target
            For Each part As String In SplitPath(target, aspectName)
                If current Is Nothing OrElse TypeOf current Is DBNull Then Return Nothing
                current = GetPart(current, part)
            Next
            Return current
        End Function

        Public Shared Sub PutValue(ByVal target As Object, ByVal aspectName As String, ByVal value As Object)
            If target Is Nothing OrElse String.IsNullOrEmpty(aspectName) Then Return
            Dim parts As String() = SplitPath(target, aspectName)
            Dim current As Object = target
            For i As Integer = 0 To parts.Length - 2
                current = GetPart(current, parts(i))
                If current Is Nothing Then Return
            Next
            SetPart(current, parts(parts.Length - 1), value)
        End Sub

        Private Shared Function SplitPath(ByVal target As Object, ByVal aspectName As String) As String()
            ' A column name of a data row may hold dots itself.
            If TypeOf target Is DataRowView AndAlso DirectCast(target, DataRowView).Row.Table.Columns.Contains(aspectName) Then Return New String() {aspectName}
            If TypeOf target Is DataRow AndAlso DirectCast(target, DataRow).Table.Columns.Contains(aspectName) Then Return New String() {aspectName}
            Return aspectName.Split("."c)
        End Function

        Private Shared Function GetPart(ByVal target As Object, ByVal name As String) As Object
            If TypeOf target Is DataRowView Then
                Dim drv As DataRowView = DirectCast(target, DataRowView)
                If drv.Row.Table.Columns.Contains(name) Then
                    If drv.Row.RowState = DataRowState.Deleted Then Return drv.Row.Item(name, DataRowVersion.Original)
                    Return drv.Item(name)
                End If
            ElseIf TypeOf target Is DataRow Then
                Dim dr As DataRow = DirectCast(target, DataRow)
                If dr.Table.Columns.Contains(name) Then
                    If dr.RowState = DataRowState.Deleted Then Return dr.Item(name, DataRowVersion.Original)
                    Return dr.Item(name)
                End If
            ElseIf TypeOf target Is IDictionary Then
                Dim d As IDictionary = DirectCast(target, IDictionary)
                If d.Contains(name) Then Return d.Item(name)
            End If

            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(target).Find(name, True)
            If pd IsNot Nothing Then Return pd.GetValue(target)

            Dim t As Type = target.GetType()
            Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase
            Dim fi As FieldInfo = t.GetField(name, flags)
            If fi IsNot Nothing Then Return fi.GetValue(target)
            Dim mi As MethodInfo = t.GetMethod(name, flags, Nothing, Type.EmptyTypes, Nothing)
            If mi IsNot Nothing Then Return mi.Invoke(target, Nothing)
            Return Nothing
        End Function

        Private Shared Sub SetPart(ByVal target As Object, ByVal name As String, ByVal value As Object)
            If TypeOf target Is DataRowView Then
                Dim drv As DataRowView = DirectCast(target, DataRowView)
                If drv.Row.Table.Columns.Contains(name) Then
                    drv.Item(name) = If(value, DBNull.Value)
                    Return
                End If
            ElseIf TypeOf target Is DataRow Then
                Dim dr As DataRow = DirectCast(target, DataRow)
                If dr.Table.Columns.Contains(name) Then
                    dr.Item(name) = If(value, DBNull.Value)
                    Return
                End If
            ElseIf TypeOf target Is IDictionary Then
                DirectCast(target, IDictionary).Item(name) = value
                Return
            End If

            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(target).Find(name, True)
            If pd IsNot Nothing AndAlso Not pd.IsReadOnly Then
                pd.SetValue(target, ConvertTo(value, pd.PropertyType))
                Return
            End If
            Dim fi As FieldInfo = target.GetType().GetField(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If fi IsNot Nothing Then fi.SetValue(target, ConvertTo(value, fi.FieldType))
        End Sub

        Private Shared Function ConvertTo(ByVal value As Object, ByVal t As Type) As Object
            If value Is Nothing OrElse t.IsInstanceOfType(value) Then Return value
            Dim u As Type = If(Nullable.GetUnderlyingType(t), t)
            Try
                If u.IsEnum Then Return [Enum].Parse(u, value.ToString())
                Return Convert.ChangeType(value, u)
            Catch ex As Exception
                Return value
            End Try
        End Function

    End Class

End Namespace
