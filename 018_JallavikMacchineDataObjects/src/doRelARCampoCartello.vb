' Loads and saves rows of the relARCampoCartello link table in a cemfuDataSet through its
' generated table adapter. When the command names them in ChildTables, it passes the same
' operation on to the norCartello and docFTVRSchedaARCampo tables. Fill and Update both run
' between DataObjectHelper Before and After hooks. Each builds a DataObjectCommandHelper that
' picks the command's rows through cmdhelper_Filter, then creates the related data objects via
' FactoryParent and hands each a copied command carrying the related keys. One matched row sends
' one key as Item; several rows send a ";"-joined key list as ItemList.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Datasets.cemfuDataSet

<DataObject("cemfu.sqlclient", "relARCampoCartello")> _
Public Class doRelARCampoCartello
    Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet)

#Region "PROPERTY"
#Region "COMPANION"
    ''' <summary>
    ''' Created on first read of Companions and kept afterwards, so callers that add to the returned
    ''' list all share one instance.
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            ' The list is made on demand with room for ten entries; a Nothing field just means no
            ' caller has asked for it yet.
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property
#End Region
#Region "FACTORY"
    ''' <summary>
    ''' The factory that builds the related data objects in Fill and Update; it has to be assigned
    ''' before a command names related tables, since Create is called on it with no check.
    ''' </summary>
    Private cFactoryParent As DataObjectFactory = Nothing
    Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property
#End Region
#Region "TABLE"
    ''' <summary>
    ''' Starts empty so that the getter falls back to the built-in table name.
    ''' </summary>
    Private sDataObjectTable As String = String.Empty
    Public Property Table As String Implements Interfaces.IDataObject(Of DataSet).Table
        Get
            ' Assigning Nothing or an empty string does not clear the name: the next read restores
            ' "relARCampoCartello", which Update also writes into its ReturnValue report.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "relARCampoCartello"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property
#End Region
#End Region

#Region "COMMAND"
#Region "FILL"
    ''' <summary>
    ''' Load data in the dataset
    ''' </summary>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Fill

        ' The whole load, including the cascade, is skipped when BeforeFill returns False, but
        ' AfterFill still runs below and ds is returned unchanged.
        If DataObjectHelper.BeforeFill(Me, ds, command) Then

            ' The helper reads the key type and keys from the command, and its Filter method calls
            ' back into cmdhelper_Filter to turn them into a DataTable.Select expression.
            Using cmdhelper As New DataObjectCommandHelper(Of relARCampoCartelloRow, relARCampoCartelloDataTable)(command, AddressOf cmdhelper_Filter)
                ' The dataset must be a cemfuDataSet; with any other type dt is Nothing and the
                ' first fill fails on dt.relARCampoCartello.
                Dim dt As cemfuDataSet = TryCast(ds, cemfuDataSet)
                ' Holds the adapter's count of loaded rows, which decides below whether related
                ' tables are loaded at all.
                Dim ri As Integer = 0
                Using ta As New relARCampoCartelloTableAdapter
                    ' "Parent1" is the default choice of adapter query when the command gives no
                    ' "Parent" configuration value.
                    Dim loadkey As String = "Parent1"
                    ' The load parameters under String.Empty, when present, set whether the
                    ' adapter clears the table first and how loaded rows merge with existing ones,
                    ' and may override loadkey.
                    If command.LoadParameters(String.Empty) IsNot Nothing Then
                        Dim oload As System.Object = command.LoadParameters(String.Empty).Configuration("Parent")
                        ta.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        ta.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                        If oload IsNot Nothing Then
                            loadkey = oload.ToString
                        End If
                    End If
                    ' The key type picks single-key or list queries, and loadkey picks which key
                    ' column they search; for example Parent with "Parent2" runs FillByParent2 on
                    ' the one SingleRecord value.
                    Select Case cmdhelper.KeyType
                        Case enKeyType.Parent, enKeyType.Item
                            Select Case loadkey
                                Case "Parent1"
                                    ri = ta.FillByParent1(dt.relARCampoCartello, cmdhelper.SingleRecord)
                                Case "Parent2"
                                    ri = ta.FillByParent2(dt.relARCampoCartello, cmdhelper.SingleRecord)
                                ' The combined "Parent1;Parent2" key and any unknown key both load
                                ' the whole table, as do key types other than the four listed.
                                Case "Parent1;Parent2"
                                    ri = ta.Fill(dt.relARCampoCartello)
                                Case Else
                                    ri = ta.Fill(dt.relARCampoCartello)
                            End Select
                        Case enKeyType.ParentList, enKeyType.ItemList
                            Select Case loadkey
                                Case "Parent1"
                                    ' List queries receive the MultipleRecords text together with
                                    ' ";" as its separator.
                                    ri = ta.FillByParent1List(dt.relARCampoCartello, cmdhelper.MultipleRecords, ";")
                                Case "Parent2"
                                    ri = ta.FillByParent2List(dt.relARCampoCartello, cmdhelper.MultipleRecords, ";")
                                Case "Parent1;Parent2"
                                    ri = ta.Fill(dt.relARCampoCartello)
                                Case Else
                                    ri = ta.Fill(dt.relARCampoCartello)
                            End Select
                        Case Else
                            ri = ta.Fill(dt.relARCampoCartello)
                    End Select
                End Using
                ' Related tables are only loaded when this fill brought back at least one row; an
                ' empty result stops the cascade.
                If ri > 0 Then
                    Dim cFillChild As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                    Dim cFillParent As Boolean = command.ChildTables.Contains("norCartello")
                    If cFillParent OrElse cFillChild Then
                        ' The rows to cascade from are taken from the table after filling, so rows
                        ' already in the table that match the command's key take part too.
                        Dim rws As relARCampoCartelloRow() = cmdhelper.Filter(dt.relARCampoCartello)
                        If rws IsNot Nothing AndAlso rws.Length > 0 Then
                            If rws.Length = 1 Then
                                Dim rw As relARCampoCartelloRow = rws(0)
                                If cFillParent Then
                                    ' The related object is created by table name through the
                                    ' factory, and its command is a copy of this one named
                                    ' "<command name>.norCartello" and keyed by the row's
                                    ' GUID_norCartello.
                                    Dim objParent As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("norCartello", True, False)
                                    Dim cmdfill As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".norCartello"), "norCartello", rw.GUID_norCartello)
                                    cmdfill.KeyType = enKeyType.Item
                                    'Load Parent dataset
                                    objParent.Fill(ds, cmdfill)
                                End If
                                If cFillChild Then
                                    Dim objChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                    ' The child is keyed by GUIDP_ARCampo, not by
                                    ' GUID_norCartello, so the two cascades look up different
                                    ' columns of the same row.
                                    Dim cmdfill As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaARCampo"), "docFTVRSchedaARCampo", rw.GUIDP_ARCampo)
                                    cmdfill.KeyType = enKeyType.Item
                                    'Load Child dataset
                                    objChild.Fill(ds, cmdfill)
                                End If
                            Else
                                ' With several rows, the keys are joined with ";" into one
                                ' list, e.g. "k1;k2;k3", so that each related table is filled
                                ' once as an ItemList. A key shared by several rows
                                ' appears in the list more than once.
                                Dim sbpar, sbchi As System.Text.StringBuilder
                                ' Each builder stays Nothing unless its table is requested, and
                                ' the Nothing test after the loop is what skips that table.
                                sbpar = Nothing
                                sbchi = Nothing
                                'Raccogliere le chiavi delle tabelle padre e figlio
                                For Each rw As relARCampoCartelloRow In rws
                                    If cFillChild Then
                                        If sbchi Is Nothing Then
                                            ' The first key starts the builder and later keys are
                                            ' appended after a ";", so three rows give "k1;k2;k3"
                                            ' with no trailing separator.
                                            sbchi = New System.Text.StringBuilder(rw.GUIDP_ARCampo.ToString)
                                        Else
                                            sbchi.Append(";")
                                            sbchi.Append(rw.GUIDP_ARCampo)
                                        End If
                                    End If
                                    If cFillParent Then
                                        If sbpar Is Nothing Then
                                            sbpar = New System.Text.StringBuilder(rw.GUID_norCartello.ToString)
                                        Else
                                            sbpar.Append(";")
                                            sbpar.Append(rw.GUID_norCartello)
                                        End If
                                    End If
                                Next
                                If sbpar IsNot Nothing Then
                                    Dim objParent As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("norCartello", True, False)
                                    ' The joined list goes out as one command, so norCartello is
                                    ' filled once for all rows rather than once per row.
                                    Dim cmdfill As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".norCartello"), "norCartello", sbpar.ToString)
                                    cmdfill.KeyType = enKeyType.ItemList
                                    'Load Parent dataset
                                    objParent.Fill(ds, cmdfill)
                                End If
                                If sbchi IsNot Nothing Then
                                    Dim objChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                    Dim cmdfill As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaARCampo"), "docFTVRSchedaARCampo", sbchi.ToString)
                                    cmdfill.KeyType = enKeyType.ItemList
                                    'Load Child dataset
                                    objChild.Fill(ds, cmdfill)
                                End If
                            End If
                        End If
                    End If
                End If
            End Using

        End If

        ' AfterFill runs whether or not BeforeFill allowed the load.
        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function
#End Region
#Region "UPDATE"
    ''' <summary>
    ''' Saves this table's matched rows after first passing Update on to the requested related
    ''' tables, then saves every deleted row of the table. It reports counts in command.ReturnValue,
    ''' e.g. "{TOTAL.relARCampoCartello=2;UPDATE.relARCampoCartello=2;}".
    ''' </summary>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Update

        ' When BeforeUpdate returns False nothing is saved and ReturnValue is left as it was, but
        ' AfterUpdate still runs.
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then

            Using cmdhelper As New DataObjectCommandHelper(Of relARCampoCartelloRow, relARCampoCartelloDataTable)(command, AddressOf cmdhelper_Filter)
                Dim cemfu As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim n As Integer = 0
                ' The report opens with "{" here and is closed with "}" in Finally, so it is well
                ' formed even after an error.
                Dim sb As New System.Text.StringBuilder("{")
                Try
                    ' With the default row state, rows deleted in the table are not matched here;
                    ' they are handled separately after this block.
                    Dim rws As relARCampoCartelloRow() = cmdhelper.Filter(cemfu.relARCampoCartello)
                    If rws IsNot Nothing AndAlso rws.Length > 0 Then
                        Dim cFillChild As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                        Dim cFillParent As Boolean = command.ChildTables.Contains("norCartello")
                        'Create the object 
                        Dim objChild As IDataObject(Of DataSet) = Nothing
                        Dim objParent As IDataObject(Of DataSet) = Nothing
                        ' TOTAL records how many rows matched the command, before any save.
                        sb.AppendFormat("TOTAL.{0}={1};", Table, rws.Length)
                        If rws.Length = 1 Then
                            Dim rw As relARCampoCartelloRow = rws(0)
                            ' Related tables are updated before this row, so their changes reach
                            ' the database first.
                            If cFillParent Then
                                If objParent Is Nothing Then
                                    objParent = FactoryParent.Create(Of DataSet)("norCartello", True, False)
                                End If
                                'Update data to Dataset with command
                                Dim cmdupdate As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".norCartello"), "norCartello", rw.GUID_norCartello)
                                cmdupdate.KeyType = enKeyType.Item
                                'Update relationship datatable
                                objParent.Update(ds, cmdupdate)
                            End If
                            If cFillChild Then
                                If objChild Is Nothing Then
                                    objChild = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                End If
                                'Update data to Dataset with command
                                Dim cmdupdate As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaARCampo"), "docFTVRSchedaARCampo", rw.GUIDP_ARCampo)
                                cmdupdate.KeyType = enKeyType.Item
                                'Update relationship datatable
                                objChild.Update(ds, cmdupdate)
                            End If
                            ' A single unchanged row skips the adapter call and adds no UPDATE
                            ' entry to the report.
                            If rw.RowState <> DataRowState.Unchanged Then
                                'Update data to Datatable
                                Using ta As New relARCampoCartelloTableAdapter
                                    ' n is the number of rows the adapter reports as affected for
                                    ' this one row.
                                    n = ta.Update(rw)
                                End Using
                                sb.AppendFormat("UPDATE.{0}={1};", Table, n)
                            End If
                        Else
                            Dim sbchi, sbpar As System.Text.StringBuilder
                            sbchi = Nothing
                            sbpar = Nothing
                            'Raccogliere le chiavi delle tabelle padre e figlio
                            If cFillParent OrElse cFillChild Then
                                For Each rw As relARCampoCartelloRow In rws
                                    If cFillChild Then
                                        If sbchi Is Nothing Then
                                            sbchi = New System.Text.StringBuilder(rw.GUIDP_ARCampo.ToString)
                                        Else
                                            sbchi.Append(";")
                                            sbchi.Append(rw.GUIDP_ARCampo)
                                        End If
                                    End If
                                    If cFillParent Then
                                        If sbpar Is Nothing Then
                                            sbpar = New System.Text.StringBuilder(rw.GUID_norCartello.ToString)
                                        Else
                                            sbpar.Append(";")
                                            sbpar.Append(rw.GUID_norCartello)
                                        End If
                                    End If
                                Next
                            End If
                            If sbpar Is Nothing = False Then
                                If objParent Is Nothing Then
                                    objParent = FactoryParent.Create(Of DataSet)("norCartello", True, False)
                                End If
                                'Update data to Dataset with command
                                Dim cmdupdate As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".norCartello"), "norCartello", sbpar.ToString)
                                cmdupdate.KeyType = enKeyType.ItemList
                                'Update relationship datatable
                                objParent.Update(ds, cmdupdate)
                            End If
                            If sbchi Is Nothing = False Then
                                If objChild Is Nothing Then
                                    objChild = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                End If
                                'Update data to Dataset with command
                                Dim cmdupdate As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaARCampo"), "docFTVRSchedaARCampo", sbchi.ToString)
                                cmdupdate.KeyType = enKeyType.ItemList
                                'Update relationship datatable
                                objChild.Update(ds, cmdupdate)
                            End If
                            'Update data to Datatable
                            Dim rwupd As relARCampoCartelloRow() = cmdhelper.Filter(cemfu.relARCampoCartello, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            If rwupd IsNot Nothing AndAlso rwupd.Length > 0 Then
                                Using ta As New relARCampoCartelloTableAdapter
                                    n = ta.Update(rwupd)
                                End Using
                                ' The UPDATE entry gives the adapter's affected-row count, which
                                ' may be lower than the TOTAL written above.
                                sb.AppendFormat("UPDATE.{0}={1};", Table, n)
                            End If
                        End If
                    End If

                    ' Deleted rows are selected from the whole table, not only those matching the
                    ' command, and saved after the inserts and updates above. For example, two
                    ' deleted rows add "TOTAL.relARCampoCartello=2;DELETE.relARCampoCartello=2;".
                    rws = DirectCast(cemfu.relARCampoCartello.Select(String.Empty, String.Empty, DataViewRowState.Deleted), relARCampoCartelloRow())
                    If rws IsNot Nothing AndAlso rws.Length > 0 Then
                        sb.AppendFormat("TOTAL.{0}={1};", Table, rws.Length)
                        Using ta As New relARCampoCartelloTableAdapter
                            n = ta.Update(rws)
                        End Using
                        sb.AppendFormat("DELETE.{0}={1};", Table, n)
                    End If
                Catch ex As System.Data.DBConcurrencyException
                    sb.Append("!")
                    sb.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch ex As System.Exception
                    sb.Append("!")
                    sb.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    sb.Append("}")
                    ' ReturnValue is set in every path that passed BeforeUpdate, whether it
                    ' succeeded or failed.
                    command.ReturnValue = sb.ToString
                End Try
            End Using
        End If

        ' AfterUpdate runs even when the command was marked Aborted above.
        DataObjectHelper.AfterUpdate(Me, ds, command)

        Return ds

    End Function
#End Region
#Region "EXECUTE"
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Execute

    End Function
#End Region

    ''' <summary>
    ''' Builds the DataTable.Select expression for the helper's Filter calls from the key type and
    ''' keys of the command the helper was made with.
    ''' </summary>
    Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of relARCampoCartelloRow, relARCampoCartelloDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of relARCampoCartelloRow, relARCampoCartelloDataTable))
        Dim flt As String = String.Empty
        ' Item filters on GUID_norCartello and Parent filters on GUIDP_ARCampo. Any
        ' other key type leaves the filter empty, which matches every row.
        Select Case sender.KeyType
            Case enKeyType.Item
                ' Quotes around the key make the expression compare GUID_norCartello with the
                ' SingleRecord text as a string literal.
                flt = String.Format(" GUID_norCartello = '{0}' ", sender.SingleRecord)
            Case enKeyType.Parent
                flt = String.Format(" GUIDP_ARCampo = '{0}' ", sender.SingleRecord)
            Case enKeyType.ItemList
                ' List filters test whether the joined key list contains the row's key as text.
                ' For example, with MultipleRecords "A;B" a row whose GUID_norCartello is "B"
                ' gives 'A;B' LIKE '%B%', which is true.
                flt = String.Format(" '{0}' LIKE '%' + CONVERT(GUID_norCartello,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                flt = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_ARCampo,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                flt = String.Empty
        End Select
        ' With DataViewRowState.None, the Select overload without a state is used, which returns
        ' current rows; any other state is passed on, which is how Update picks only added and
        ' modified rows.
        If e.State = DataViewRowState.None Then
            e.Rows = DirectCast(e.Table.Select(flt, e.Order), relARCampoCartelloRow())
        Else
            e.Rows = DirectCast(e.Table.Select(flt, e.Order, e.State), relARCampoCartelloRow())
        End If
    End Sub

#End Region

End Class
