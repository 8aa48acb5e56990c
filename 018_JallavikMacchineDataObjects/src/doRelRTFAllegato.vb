' Loads and saves the relRTFAllegato table of a cemfuDataSet through its generated table adapter,
' using the command object both for input (key, load parameters) and for output (state, exception,
' return value). Fill turns the command key into one Guid or a semicolon-separated list and picks
' the matching adapter query. Update writes inserted and changed rows, then deleted rows, and
' reports both counts. Fill and Update run their database work only when the DataObjectHelper
' Before call returns True; the After call follows in both.
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets

<DataObjectAttribute("cemfu.sqlclient", "relRTFAllegato")>
Public Class doRelRTFAllegato
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' Created empty for each instance; Companions hands out this same list, so items a caller adds
    ''' stay on this object.
    ''' </summary>
    Private m_companions As New List(Of Interfaces.IDataObjectCompanion)
    Private fFactoryParent As DataObjectFactory = Nothing
    Private sDataObjectTable As String

    Public Function Fill(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Fill
        Dim dsTyped = TryCast(ds, cemfuDataSet), sKey As String = String.Empty, gKey As Guid = Guid.Empty
        If DataObjectHelper.BeforeFill(Me, dsTyped, command) Then
            ' Key resolution traced: a Guid goes to gKey; "a;b" stays in sKey for the list query;
            ' a Guid written as text is parsed into gKey and sKey is cleared; an empty string
            ' leaves both empty; other text such as "abc" returns ds at once, skipping AfterFill.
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
            Using da As New cemfuDataSetTableAdapters.relRTFAllegatoTableAdapter
                ' Without LoadParameters the adapter keeps its own ClearBeforeFill and
                ' FillLoadOption settings.
                If command.LoadParameters IsNot Nothing Then
                    da.ClearBeforeFill = command.LoadParameters.ClearBeforeFill
                    da.GetAdapter.FillLoadOption = command.LoadParameters.FillLoadOption
                End If
                ' A nonempty sKey selects the list query; Guid.Empty, which also covers a null or
                ' empty key, loads every row; any other Guid loads the rows matching that value.
                If Not String.IsNullOrEmpty(sKey) Then
                    da.FillByParent1List(dsTyped.relRTFAllegato, sKey, ";")
                ElseIf gKey = Guid.Empty Then
                    da.Fill(dsTyped.relRTFAllegato)
                Else
                    da.FillByParent1(dsTyped.relRTFAllegato, gKey)
                End If
            End Using
        End If
        ' Runs even when BeforeFill returned False, so a vetoed fill still gets its After step.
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
            ' Example: 2 rows saved and 1 deleted gives " returns  relRTFAllegato=2
            ' relRTFAllegato=1", with a double space because both pieces bring one.
            Dim iUpdated As Integer = 0 : Dim sUpdated As String = " returns "
            Try
                Using da As New cemfuDataSetTableAdapters.relRTFAllegatoTableAdapter
                    ' Added and modified rows go first and deleted rows in a second pass, so each
                    ' count is reported on its own; if the second pass throws, the first count is
                    ' already in sUpdated.
                    iUpdated = da.Update(dsTyped.relRTFAllegato.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sUpdated &= " relRTFAllegato=" & iUpdated
                    iUpdated = da.Update(dsTyped.relRTFAllegato.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sUpdated &= " relRTFAllegato=" & iUpdated
                End Using
            Catch dbex As System.Data.DBConcurrencyException
                ' A concurrency error is recorded like any other error: its message follows
                ' the counts reached so far, and the state becomes Aborted.
                sUpdated &= " " & dbex.Message : command.LastException = dbex : command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                sUpdated &= " " & ex.Message : command.LastException = ex : command.CommandState = enDataObjectCommandState.Aborted
            Finally
                ' Runs on success and failure alike, so ReturnValue always holds the counts
                ' reached plus any error message.
                command.ReturnValue = sUpdated
            End Try
        End If
        DataObjectHelper.AfterUpdate(Me, dsTyped, command)
        Return ds
    End Function

    Public Function Execute(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Execute
        Dim dsTyped = TryCast(ds, cemfuDataSet)
        ' Input that is not a cemfuDataSet is replaced by a new empty one, and that new object is
        ' what gets returned, unlike Fill and Update, which return ds.
        If dsTyped Is Nothing Then dsTyped = New cemfuDataSet
        ' The BeforeExecute result is not checked here, and no work runs between the two helper
        ' calls.
        DataObjectHelper.BeforeExecute(Me, dsTyped, command)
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
            ' Nothing or "" falls back to the default name, so assigning an empty value restores
            ' "relRTFAllegato".
            If String.IsNullOrEmpty(Me.sDataObjectTable) Then Me.sDataObjectTable = "relRTFAllegato"
            Return Me.sDataObjectTable
        End Get
        Set(value As String)
            Me.sDataObjectTable = value
        End Set
    End Property

    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
        Return Nothing
    End Function

End Class
