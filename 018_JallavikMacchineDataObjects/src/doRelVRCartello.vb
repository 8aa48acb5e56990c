' Reads and writes the relVRCartello table of a cemfuDataSet through its generated table adapter,
' with the command carrying the key and load options in, and the state, exception and return value
' out. Fill reads the key as a single Guid or as a semicolon-separated list and calls the matching
' adapter query. Update saves inserted and changed rows before deleted rows and records both
' counts as text. Each operation is bracketed by DataObjectHelper Before and After calls, and the
' Before result gates the work.
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets

<DataObjectAttribute("cemfu.sqlclient", "relVRCartello")>
Public Class doRelVRCartello
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' A new empty list per instance; the Companions property returns this very object, so caller
    ''' additions persist.
    ''' </summary>
    Private m_companions As New List(Of Interfaces.IDataObjectCompanion)
    Private fFactoryParent As DataObjectFactory = Nothing
    Private sDataObjectTable As String

    Public Function Fill(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Fill
        Dim dsTyped = TryCast(ds, cemfuDataSet), sKey As String = String.Empty, gKey As Guid = Guid.Empty
        If DataObjectHelper.BeforeFill(Me, dsTyped, command) Then
            ' Traced cases: a Guid value is used directly; "x;y" keeps sKey for the list fill;
            ' Guid text is parsed into gKey and sKey emptied; "" leaves both empty; unparsable
            ' text without ";" returns ds early, and AfterFill is not called.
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
            Using da As New cemfuDataSetTableAdapters.relVRCartelloTableAdapter
                ' When LoadParameters is Nothing, the adapter's default clear and load-option
                ' settings apply.
                If command.LoadParameters IsNot Nothing Then
                    da.ClearBeforeFill = command.LoadParameters.ClearBeforeFill
                    da.GetAdapter.FillLoadOption = command.LoadParameters.FillLoadOption
                End If
                ' Nonempty sKey uses the list query with ";" as separator; Guid.Empty, reached
                ' also by a null or empty key, fills all rows; otherwise only rows for that VR
                ' Guid.
                If Not String.IsNullOrEmpty(sKey) Then
                    da.FillByParentList(dsTyped.relVRCartello, sKey, ";")
                ElseIf gKey = Guid.Empty Then
                    da.Fill(dsTyped.relVRCartello)
                Else
                    da.FillByVRGUID(dsTyped.relVRCartello, gKey)
                End If
            End Using
        End If
        ' Called whether or not BeforeFill allowed the load.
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
            ' With 3 rows saved and none deleted, ReturnValue becomes " returns  relVRCartello=3
            ' relVRCartello=0".
            Dim iUpdated As Integer = 0 : Dim sUpdated As String = " returns "
            Try
                Using da As New cemfuDataSetTableAdapters.relVRCartelloTableAdapter
                    ' Two passes, inserts and edits first, deletions second, each count appended
                    ' in turn; a failure in the second pass leaves the first count in place.
                    iUpdated = da.Update(dsTyped.relVRCartello.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sUpdated &= " relVRCartello=" & iUpdated
                    iUpdated = da.Update(dsTyped.relVRCartello.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sUpdated &= " relVRCartello=" & iUpdated
                End Using
            Catch dbex As System.Data.DBConcurrencyException
                ' Both handlers record the error alike: the message is appended after any
                ' counts, and the command is set to Aborted.
                sUpdated &= " " & dbex.Message : command.LastException = dbex : command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                sUpdated &= " " & ex.Message : command.LastException = ex : command.CommandState = enDataObjectCommandState.Aborted
            Finally
                ' Set in Finally so the counts and any message reach the command whatever
                ' happened.
                command.ReturnValue = sUpdated
            End Try
        End If
        DataObjectHelper.AfterUpdate(Me, dsTyped, command)
        Return ds
    End Function

    Public Function Execute(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Execute
        Dim dsTyped = TryCast(ds, cemfuDataSet)
        ' A non-typed input is swapped for a new empty cemfuDataSet, which is the object returned.
        If dsTyped Is Nothing Then dsTyped = New cemfuDataSet
        ' The body runs only when BeforeExecute returns True; AfterExecute runs either way.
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
            ' An empty or Nothing value makes the getter store and return "relVRCartello".
            If String.IsNullOrEmpty(Me.sDataObjectTable) Then Me.sDataObjectTable = "relVRCartello"
            Return Me.sDataObjectTable
        End Get
        Set(value As String)
            Me.sDataObjectTable = value
        End Set
    End Property
End Class
