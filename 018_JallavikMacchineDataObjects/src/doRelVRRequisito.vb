' Loads and stores the relVRRequisito table of a cemfuDataSet through its generated table adapter;
' the command brings the key and load options and takes back state, exception and return value.
' Fill interprets the key as one Guid or a semicolon-separated list and runs the matching adapter
' query. Update writes inserted and modified rows first, deleted rows second, and reports both
' counts. Each operation sits between DataObjectHelper Before and After calls, with the Before
' result deciding whether the adapter is used.
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets

<DataObjectAttribute("cemfu.sqlclient", "relVRRequisito")>
Public Class doRelVRRequisito
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' One empty list per instance; Companions returns it by reference, so callers that add
    ''' companions change this object.
    ''' </summary>
    Private m_companions As New List(Of Interfaces.IDataObjectCompanion)
    Private fFactoryParent As DataObjectFactory = Nothing
    Private sDataObjectTable As String

    Public Function Fill(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Fill
        Dim dsTyped = TryCast(ds, cemfuDataSet), sKey As String = String.Empty, gKey As Guid = Guid.Empty
        If DataObjectHelper.BeforeFill(Me, dsTyped, command) Then
            ' Traced: a Guid key is used directly; "m;n" keeps sKey for the list query; a Guid
            ' string becomes gKey with sKey cleared; an empty string leaves both empty; other text
            ' with no ";" returns ds early, without AfterFill.
            If command.KeyValue IsNot Nothing Then
                If TypeOf command.KeyValue Is Guid Then
                    gKey = CType(command.KeyValue, Guid)
                Else
                    sKey = command.KeyValue.ToString
                    If Not String.IsNullOrEmpty(sKey) AndAlso Not sKey.Contains(";") Then
                        If Guid.TryParse(sKey, gKey) Then
                            sKey = String.Empty
                        Else
                            Return ds
                        End If
                    End If
                End If
            End If
            Using da As New cemfuDataSetTableAdapters.relVRRequisitoTableAdapter
                ' If LoadParameters is Nothing, the adapter's defaults for clearing and load
                ' option remain.
                If command.LoadParameters IsNot Nothing Then
                    da.ClearBeforeFill = command.LoadParameters.ClearBeforeFill
                    da.GetAdapter.FillLoadOption = command.LoadParameters.FillLoadOption
                End If
                ' Nonempty sKey runs the ";"-separated list query; Guid.Empty, also the result of
                ' a null or empty key, fills every row; any other Guid fills rows for that VR
                ' Guid.
                If Not String.IsNullOrEmpty(sKey) Then
                    da.FillByParentList(dsTyped.relVRRequisito, sKey, ";")
                ElseIf gKey = Guid.Empty Then
                    da.Fill(dsTyped.relVRRequisito)
                Else
                    da.FillByVRGUID(dsTyped.relVRRequisito, gKey)
                End If
            End Using
        End If
        ' Reached even when BeforeFill vetoed the load.
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function

    Public ReadOnly Property Companions As List(Of Interfaces.IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            Return Me.m_companions
        End Get
    End Property

    Public Function Update(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Update
        Dim dsTyped = TryCast(ds, cemfuDataSet)
        If DataObjectHelper.BeforeUpdate(Me, dsTyped, command) Then
            ' Example: 4 rows saved and 1 deleted give " returns  relVRRequisito=4
            ' relVRRequisito=1".
            Dim iUpdated As Integer = 0 : Dim sUpdated As String = " returns "
            Try
                Using da As New cemfuDataSetTableAdapters.relVRRequisitoTableAdapter
                    ' Inserts and edits travel in the first pass and deletions in the second, so
                    ' the counts are separate; if the second pass throws, the first count is kept.
                    iUpdated = da.Update(dsTyped.relVRRequisito.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sUpdated &= " relVRRequisito=" & iUpdated
                    iUpdated = da.Update(dsTyped.relVRRequisito.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sUpdated &= " relVRRequisito=" & iUpdated
                End Using
            Catch dbex As System.Data.DBConcurrencyException
                ' A concurrency error gets the same handling as other errors: its message is
                ' added after the counts, and the state becomes Aborted.
                sUpdated &= " " & dbex.Message : command.LastException = dbex : command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                sUpdated &= " " & ex.Message : command.LastException = ex : command.CommandState = enDataObjectCommandState.Aborted
            Finally
                ' Finally fills ReturnValue on both success and failure.
                command.ReturnValue = sUpdated
            End Try
        End If
        DataObjectHelper.AfterUpdate(Me, dsTyped, command)
        Return ds
    End Function

    Public Function Execute(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Execute
        Dim dsTyped = TryCast(ds, cemfuDataSet)
        ' A non-typed input is replaced with a new cemfuDataSet, and that one is returned.
        If dsTyped Is Nothing Then dsTyped = New cemfuDataSet
        ' The body runs only if BeforeExecute returns True; AfterExecute always runs.
        If DataObjectHelper.BeforeExecute(Me, dsTyped, command) Then
            Select Case command.Name.ToLower
                Case "fillindex"
            End Select
        End If
        DataObjectHelper.AfterExecute(Me, dsTyped, command)
        Return dsTyped
    End Function

    Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return Me.fFactoryParent
        End Get
        Set(value As DataObjectFactory)
            Me.fFactoryParent = value
        End Set
    End Property

    Public Property Table As String Implements IDataObject(Of DataSet).Table
        Get
            ' An empty or Nothing value makes the getter fall back to "relVRRequisito".
            If String.IsNullOrEmpty(Me.sDataObjectTable) Then Me.sDataObjectTable = "relVRRequisito"
            Return Me.sDataObjectTable
        End Get
        Set(value As String)
            Me.sDataObjectTable = value
        End Set
    End Property
End Class
