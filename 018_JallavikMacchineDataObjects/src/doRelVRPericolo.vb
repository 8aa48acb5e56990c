' Fetches and persists the relVRPericolo table of a cemfuDataSet via its generated table adapter;
' the command supplies the key and load options and receives state, exception and return value.
' Fill maps the key to one Guid or a semicolon-separated list and runs the matching query. Update
' sends added and modified rows, then deleted ones, and writes both counts into the command.
' DataObjectHelper Before and After calls surround each operation, and the Before result decides
' whether the adapter work runs.
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets

<DataObjectAttribute("cemfu.sqlclient", "relVRPericolo")>
Public Class doRelVRPericolo
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' Built empty with each instance and exposed as the same object through Companions, so entries
    ''' added by callers remain.
    ''' </summary>
    Private m_companions As New List(Of Interfaces.IDataObjectCompanion)
    Private fFactoryParent As DataObjectFactory = Nothing
    Private sDataObjectTable As String

    Public Function Fill(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Fill
        Dim dsTyped = TryCast(ds, cemfuDataSet), sKey As String = String.Empty, gKey As Guid = Guid.Empty
        If DataObjectHelper.BeforeFill(Me, dsTyped, command) Then
            ' Cases: a Guid key is taken as is; "p;q" stays text for the list query; text that
            ' parses as a Guid moves into gKey and clears sKey; "" leaves both empty; anything
            ' else with no ";" returns ds immediately, bypassing AfterFill.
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
            Using da As New cemfuDataSetTableAdapters.relVRPericoloTableAdapter
                ' Without LoadParameters the adapter's own ClearBeforeFill and FillLoadOption stay
                ' in force.
                If command.LoadParameters IsNot Nothing Then
                    da.ClearBeforeFill = command.LoadParameters.ClearBeforeFill
                    da.GetAdapter.FillLoadOption = command.LoadParameters.FillLoadOption
                End If
                ' Nonempty sKey means the list query split on ";"; Guid.Empty, which a null or
                ' empty key also yields, loads every row; another Guid loads rows for that VR
                ' Guid.
                If Not String.IsNullOrEmpty(sKey) Then
                    da.FillByParentList(dsTyped.relVRPericolo, sKey, ";")
                ElseIf gKey = Guid.Empty Then
                    da.Fill(dsTyped.relVRPericolo)
                Else
                    da.FillByVRGUID(dsTyped.relVRPericolo, gKey)
                End If
            End Using
        End If
        ' Runs also when BeforeFill returned False.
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
            ' Example: 1 row saved and 2 deleted produce " returns  relVRPericolo=1
            ' relVRPericolo=2".
            Dim iUpdated As Integer = 0 : Dim sUpdated As String = " returns "
            Try
                Using da As New cemfuDataSetTableAdapters.relVRPericoloTableAdapter
                    ' Saved rows are sent before deleted ones in a separate pass, giving two
                    ' counts; if the delete pass fails, the save count is already recorded.
                    iUpdated = da.Update(dsTyped.relVRPericolo.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sUpdated &= " relVRPericolo=" & iUpdated
                    iUpdated = da.Update(dsTyped.relVRPericolo.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sUpdated &= " relVRPericolo=" & iUpdated
                End Using
            Catch dbex As System.Data.DBConcurrencyException
                ' Concurrency errors are handled like any other: the message follows the
                ' counts so far, and the state is set to Aborted.
                sUpdated &= " " & dbex.Message : command.LastException = dbex : command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                sUpdated &= " " & ex.Message : command.LastException = ex : command.CommandState = enDataObjectCommandState.Aborted
            Finally
                ' Finally makes ReturnValue hold the counts and any error text on every path.
                command.ReturnValue = sUpdated
            End Try
        End If
        DataObjectHelper.AfterUpdate(Me, dsTyped, command)
        Return ds
    End Function

    Public Function Execute(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Execute
        Dim dsTyped = TryCast(ds, cemfuDataSet)
        ' Input that is not a cemfuDataSet is replaced by a fresh one, and the fresh one is
        ' returned.
        If dsTyped Is Nothing Then dsTyped = New cemfuDataSet
        ' Only a True BeforeExecute enters the body; AfterExecute runs regardless.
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
            ' Nothing or "" reverts to "relVRPericolo" on read.
            If String.IsNullOrEmpty(Me.sDataObjectTable) Then Me.sDataObjectTable = "relVRPericolo"
            Return Me.sDataObjectTable
        End Get
        Set(value As String)
            Me.sDataObjectTable = value
        End Set
    End Property
End Class
