Imports System.Data
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets

<DataObject("cemfu.sqlclient", "Statistiche")> _
Public Class doStatistiche
    Implements IDataObject(Of DataSet)

    Dim m_companions As New List(Of IDataObjectCompanion)()
    Dim fFactoryParent As DataObjectFactory = Nothing
    Dim sDataObjectTable As String
    ''' <summary>
    ''' Reads data from the database into the supplied dataset or a new dataset.
    ''' </summary>
    ''' <param name="ds">The typed or untyped dataset to fill. If ds is not a typed dataset connected to this DO, a new dataset is created.</param>
    ''' <param name="command">A given command that contains criteria to limit the data return. In the command, KeyValue property will be used to pass one (Guid) or multiple (String) keys.</param>
    Public Shadows Function Fill(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
        ' A dataset that is not a cemfuDataSet is replaced by a new one, so callers must use the
        ' returned dataset rather than the one they passed in.
        Dim typedDS As cemfuDataSet = TryCast(ds, cemfuDataSet)
        If typedDS Is Nothing Then
            typedDS = New cemfuDataSet
        End If
        If DataObjectHelper.BeforeFill(Me, typedDS, command) Then
            ' Get KeyValue from command.
            Dim keys As String = String.Empty
            Dim key As Guid = Guid.Empty
            If command.KeyValue IsNot Nothing Then
                ' A boxed Guid is used as is; any other key value goes through ToString and is
                ' read as one key or a semicolon-separated list.
                If TypeOf (command.KeyValue) Is Guid Then
                    key = CType(command.KeyValue, Guid)
                Else
                    keys = command.KeyValue.ToString()
                    ' A single key without ';' must parse as a Guid. It then drops out of the list
                    ' path and loads one row by identifier.
                    If Not (String.IsNullOrEmpty(keys)) AndAlso Not (keys.Contains(";")) Then
                        If Guid.TryParse(keys, key) Then
                            keys = String.Empty
                        Else
                            DataObjectHelper.AfterFill(Me, typedDS, command)
                            Return typedDS
                        End If
                    End If
                End If
            End If
            ' Fill always from adapter
            Using ta As New cemfuDataSetTableAdapters.StatisticheTableAdapter
                ' Only strings containing ';' reach here, and the same separator is passed to the
                ' adapter.
                If Not (String.IsNullOrEmpty(keys)) Then
                    ta.FillByItemList(typedDS.Statistiche, keys, ";")
                Else
                    ' No key at all, or Guid.Empty, loads the whole Statistiche table.
                    If (key = Guid.Empty) Then
                        ta.Fill(typedDS.Statistiche)
                    Else
                        ta.FillByStatisticheGUID(typedDS.Statistiche, key)
                    End If
                End If
            End Using
        End If
        ' AfterFill runs even when BeforeFill returns False and nothing was loaded.
        DataObjectHelper.AfterFill(Me, typedDS, command)
        Return typedDS
    End Function
    Public ReadOnly Property Companions() As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            Return Me.m_companions
        End Get
    End Property
    ''' <summary>
    ''' Perform any updates to the database.
    ''' </summary>
    ''' <param name="ds">The typed or untyped dataset to update in the DB.</param>
    ''' <param name="command">Any arguments to help in updating the DB?</param>
    Public Shadows Function Update(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        Dim typedDs As cemfuDataSet = TryCast(ds, cemfuDataSet)
        If typedDs Is Nothing Then
            typedDs = New cemfuDataSet
        End If
        ' No adapter update runs here, so pending row changes are not written by this method; only
        ' the hooks see the dataset.
        Call DataObjectHelper.BeforeUpdate(Me, typedDs, command)
        Call DataObjectHelper.AfterUpdate(Me, typedDs, command)
        Return typedDs
    End Function

    ''' <summary>
    ''' Execute any commands agains the database.
    ''' </summary>
    ''' <param name="ds">The typed or untyped dataset that may be returned by the stored procedure.</param>
    ''' <param name="command">Stored procedure name and parameters.</param>
    Public Shadows Function Execute(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
        Dim typedDs As cemfuDataSet = TryCast(ds, cemfuDataSet)
        If typedDs Is Nothing Then
            typedDs = New cemfuDataSet
        End If
        If DataObjectHelper.BeforeExecute(Me, typedDs, command) Then
            ' Command names match case-insensitively. A Nothing name throws, and unknown names
            ' still run AfterExecute.
            Dim cmdName As String = command.Name.ToLower()
            If cmdName = "countduplicates" Then
                ' Input Parameters
                Dim id As Guid = Guid.NewGuid()
                If command.KeyValue Is Nothing Then
                    command.KeyValue = id
                Else
                    ' The key must be a boxed Guid; a string key makes CType throw
                    ' InvalidCastException.
                    id = CType(command.KeyValue, Guid)
                End If
                Using ta As New cemfuDataSetTableAdapters.StatisticheTableAdapter()
                    command.ReturnValue = ta.CountDuplicates(id)
                End Using
            End If
        End If

        DataObjectHelper.AfterExecute(Me, typedDs, command)
        Return typedDs
    End Function
    Public Property FactoryParent() As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return Me.fFactoryParent
        End Get
        Set(ByVal value As DataObjectFactory)
            Me.fFactoryParent = value
        End Set
    End Property
    Public Property [Table]() As String Implements IDataObject(Of DataSet).Table
        Get
            ' A Nothing or empty table name falls back to "Statistiche", so setting an empty value
            ' restores the default.
            If String.IsNullOrEmpty(Me.sDataObjectTable) Then
                Me.sDataObjectTable = "Statistiche"
            End If
            Return Me.sDataObjectTable
        End Get
        Set(ByVal value As String)
            Me.sDataObjectTable = value
        End Set
    End Property
End Class
