Imports System.Data

Namespace Jallavik.Framework.Data
    ''' <summary>
    ''' Provides helper methods regarding dataset and datatable management
    ''' </summary>
    Public Class clDataSetHelper

        ''' <summary>
        ''' Stores a dataset field definition
        ''' </summary>
        ''' <remarks></remarks>
        Private Structure strFieldInfo
            Public RelationName As String
            Public FieldName As String
            Public FieldAlias As String
            Public Aggregate As String
        End Structure

        ''' <summary>
        ''' Stores the last field list parsed
        ''' </summary>
        ''' <remarks></remarks>
        Private sLastFieldList As String

        ''' <summary>
        ''' Stores the last field definition parsed
        ''' </summary>
        ''' <remarks></remarks>
        Private lisFieldInfo As List(Of strFieldInfo)

        ''' <summary>
        ''' Stores the dataset helper is working over
        ''' </summary>
        ''' <remarks></remarks>
        Private dsDataSource As DataSet
        ''' <summary>
        ''' Obtains or assigns the dataset the component is working over
        ''' </summary>
        Public Property DataSource() As DataSet
            Get
                Return dsDataSource
            End Get
            Set(value As DataSet)
                dsDataSource = value
            End Set
        End Property

        ''' <summary>
        ''' Stores wheter the helper will accept changes immediatley after inserting a row
        ''' </summary>
        ''' <remarks></remarks>
        Private boAutoAcceptChanges As Boolean
        ''' <summary>
        ''' Obtains or assigns if the component will accept changes automatically after inserting elements 
        ''' </summary>
        Public Property AutoAcceptChanges() As Boolean
            Get
                Return boAutoAcceptChanges
            End Get
            Set(value As Boolean)
                boAutoAcceptChanges = value
            End Set
        End Property

        ''' <summary>
        ''' Creates a table with the given fields 
        ''' </summary>
        ''' <param name="sNewTableName">The table name</param>
        ''' <param name="tableSource">The source datatable</param>
        ''' <param name="sFieldList">The list of fields</param>
        ''' <returns>The generated datatable</returns>
        Public Function CreateJoinDataTable(ByVal sNewTableName As String, ByVal tableSource As DataTable, ByVal sFieldList As String) As DataTable
            Dim dt As DataTable = Nothing
            If String.IsNullOrEmpty(sFieldList) Then
                Throw New ArgumentNullException("You must specify at least one field in the field list")
            End If
            If tableSource Is Nothing Then
                Throw New ArgumentNullException("You must specify a source table")
            End If
            If (Not DataSource Is Nothing) AndAlso DataSource.Tables.Contains(sNewTableName) Then
                dt = DataSource.Tables(sNewTableName)
            End If
            If (dt Is Nothing) AndAlso proParseFieldList(sFieldList, True) Then
                dt = New DataTable(sNewTableName)
                If (Not lisFieldInfo Is Nothing) AndAlso (lisFieldInfo.Count > 0) Then
                    For Each info As strFieldInfo In lisFieldInfo
                        If String.IsNullOrEmpty(info.RelationName) Then
                            Dim c As DataColumn = tableSource.Columns(info.FieldName)
                            dt.Columns.Add(info.FieldAlias, c.DataType)
                        Else
                            Dim c As DataColumn = tableSource.ParentRelations(info.RelationName).ParentTable.Columns(info.FieldName)
                            dt.Columns.Add(info.FieldAlias, c.DataType)
                        End If
                    Next
                End If
                If (Not DataSource Is Nothing) AndAlso (Not DataSource.Tables.Contains(sNewTableName)) Then
                    DataSource.Tables.Add(dt)
                End If
            End If
            Return dt
        End Function

        ''' <summary>
        ''' Inserts a table with the given fields into the datatable
        ''' </summary>
        ''' <param name="tableDestination">The destination datatable</param>
        ''' <param name="tableSource">The source datatable</param>
        ''' <returns>The number of inserted rows</returns>
        Public Function InsertJoinIntoDataTable(ByVal tableDestination As DataTable, ByVal tableSource As DataTable) As Integer
            Return InsertJoinIntoDataTable(tableDestination, tableSource, sLastFieldList, String.Empty, String.Empty)
        End Function
        ''' <summary>
        ''' Inserts a table with the given fields into the datatable
        ''' </summary>
        ''' <param name="tableDestination">The destination table</param>
        ''' <param name="tableSource">The source datatable</param>
        ''' <param name="sFieldList">The list of field to be joined</param>
        ''' <returns>The number of inserted rows</returns>
        Public Function InsertJoinIntoDataTable(ByVal tableDestination As DataTable, ByVal tableSource As DataTable, ByVal sFieldList As String) As Integer
            Return InsertJoinIntoDataTable(tableDestination, tableSource, sFieldList, String.Empty, String.Empty)
        End Function
        ''' <summary>
        ''' Inserts a table with the given fields filtered and ordered into the datatable
        ''' </summary>
        ''' <param name="tableDestination">The destination datatable</param>
        ''' <param name="tableSource">The source datatable</param>
        ''' <param name="sFieldList">The list of field to be joined</param>
        ''' <param name="sRowFilter">The filter to apply to data  </param>
        ''' <param name="sSort">The ordering of the data </param>
        ''' <returns>The number of inserted rows</returns>
        Public Function InsertJoinIntoDataTable(ByVal tableDestination As DataTable, ByVal tableSource As DataTable, ByVal sFieldList As String, ByVal sRowFilter As String, ByVal sSort As String) As Integer
            Dim iTotalImported As Integer = 0
            If String.IsNullOrEmpty(sFieldList) Then
                Throw New ArgumentNullException("You must specify at least one field in the field list")
            End If
            If tableDestination Is Nothing Then
                Throw New ArgumentNullException("You must specify a destination table")
            End If
            If tableSource Is Nothing Then
                Throw New ArgumentNullException("You must specify a source table")
            End If
            If proParseFieldList(sFieldList, True) Then
                Dim dra As DataRow() = tableSource.Select(sRowFilter, sSort)
                If (Not dra Is Nothing) AndAlso (dra.Length > 0) Then
                    For Each drSource As DataRow In dra
                        Dim drDestination As DataRow = tableDestination.NewRow()
                        For Each info As strFieldInfo In lisFieldInfo
                            If String.IsNullOrEmpty(info.RelationName) Then
                                drDestination(info.FieldAlias) = drSource(info.FieldName)
                            Else
                                Dim parentRow As DataRow = drSource.GetParentRow(info.RelationName)
                                If Not parentRow Is Nothing Then
                                    drDestination(info.FieldAlias) = parentRow(info.FieldName)
                                End If
                            End If
                        Next
                        iTotalImported += 1
                        tableDestination.Rows.Add(drDestination)
                    Next
                    If AutoAcceptChanges Then
                        tableDestination.AcceptChanges()
                    End If
                End If
            End If
            Return iTotalImported
        End Function

        ''' <summary>
        ''' Obtains a table with the given fields 
        ''' </summary>
        ''' <param name="sNewTableName">The table name</param>
        ''' <param name="tableSource">The source datatable</param>
        ''' <param name="sFieldList">The list of fields</param>
        ''' <returns>The generated datatable</returns>
        Public Function SelectJoinIntoDataTable(ByVal sNewTableName As String, ByVal tableSource As DataTable, ByVal sFieldList As String) As DataTable
            Return SelectJoinIntoDataTable(sNewTableName, tableSource, sFieldList, String.Empty, String.Empty)
        End Function
        ''' <summary>
        ''' Obtains a table with the given fields filtered and ordered
        ''' </summary>
        ''' <param name="sNewTableName">The table name</param>
        ''' <param name="tableSource">The source datatable</param>
        ''' <param name="sFieldList">The list of fields</param>
        ''' <param name="sRowFilter">The filter to apply to data  </param>
        ''' <param name="sSort">The ordering of the data </param>
        ''' <returns>The generated datatable</returns>
        Public Function SelectJoinIntoDataTable(ByVal sNewTableName As String, ByVal tableSource As DataTable, ByVal sFieldList As String, ByVal sRowFilter As String, ByVal sSort As String) As DataTable
            Dim tableDestination As DataTable = CreateJoinDataTable(sNewTableName, tableSource, sFieldList)
            If Not tableDestination Is Nothing Then
                InsertJoinIntoDataTable(tableDestination, tableSource, sFieldList, sRowFilter, sSort)
            End If
            Return tableDestination
        End Function

        ''' <summary>
        ''' Parses a list of fields and stores it for later usage
        ''' </summary>
        ''' <param name="sFieldList">The list of fields</param>
        ''' <returns>Boolean value that indicates if the parsing was successful</returns>
        Protected Function proParseFieldList(ByVal sFieldList As String, ByVal boAllowRelation As Boolean) As Boolean
            Dim boParsedOK As Boolean = False
            If (Not String.IsNullOrEmpty(sLastFieldList)) AndAlso (sFieldList.CompareTo(sLastFieldList) = 0) Then
                boParsedOK = True
            Else
                Dim a As String() = sFieldList.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                If (Not a Is Nothing) AndAlso (a.Length > 0) Then
                    sLastFieldList = String.Empty
                    If Not lisFieldInfo Is Nothing Then
                        lisFieldInfo.Clear()
                    End If
                    For Each fieldDefinition As String In a
                        Dim info As New strFieldInfo()
                        info.Aggregate = String.Empty
                        Dim sFieldPart As String = String.Empty
                        Dim b As String() = fieldDefinition.Trim.Split(New Char() {" "c})
                        If b.Length = 1 Then
                            sFieldPart = b(0)
                            info.FieldAlias = String.Empty
                        ElseIf b.Length = 2 Then
                            sFieldPart = b(0)
                            info.FieldAlias = b(1)
                        Else
                            'too many spaces
                            Throw New Exception("Too many spaces in field definition: " & fieldDefinition)
                        End If

                        b = sFieldPart.Split(New Char() {"."c})
                        If b.Length = 1 Then
                            info.RelationName = String.Empty
                            info.FieldName = b(0).Trim()
                        ElseIf b.Length = 2 Then
                            If Not boAllowRelation Then
                                Throw New Exception("Relations not allowed in field definition: " & fieldDefinition)
                            Else
                                info.RelationName = b(0).Trim()
                                info.FieldName = b(1).Trim()
                            End If
                        Else
                            'too many word
                            Throw New Exception("Invalid field definition: " & fieldDefinition)
                        End If
                        If String.IsNullOrEmpty(info.FieldAlias) Then
                            info.FieldAlias = info.FieldName
                        End If
                        If lisFieldInfo Is Nothing Then
                            lisFieldInfo = New List(Of strFieldInfo) From {info}
                        Else
                            lisFieldInfo.Add(info)
                        End If
                    Next
                    sLastFieldList = sFieldList
                    boParsedOK = True
                End If
            End If
            Return boParsedOK
        End Function
#Region "Constructor"
        Public Sub New(ByRef dsDataSourceNEW As DataSet)
            Me.New()
            dsDataSource = dsDataSourceNEW
        End Sub

        Public Sub New()
            dsDataSource = Nothing
            sLastFieldList = String.Empty
            lisFieldInfo = Nothing
            boAutoAcceptChanges = True
        End Sub
#End Region

    End Class

End Namespace
