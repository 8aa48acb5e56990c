' Loads, cascades and saves rows of the relARCampoNorma link table, which pairs a GUID_Norma with
' a GUIDP_ARCampo. Fill picks a table-adapter query from the command's KeyType and the "Parent"
' load setting. If rows come back, it passes their keys to the "Norma" and "docFTVRSchedaARCampo"
' data objects, which it creates through FactoryParent. Update first sends the matched keys to
' those same child objects, then writes this table's own added or changed rows, then its deleted
' rows, and puts a summary string in command.ReturnValue. Both methods filter in memory through a
' DataObjectCommandHelper that calls back into cmdhelper_Filter. Both always end with the matching
' DataObjectHelper After hook.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.ExtensionMethods
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet

<DataObjectAttribute("cemfu.sqlclient", "relARCampoNorma")>
Public Class doRelARCampoNorma
Implements IDataObject(Of DataSet)

#Region "Private vars"

Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
''' <summary>
''' Fill and Update call Create on this factory directly whenever a child table is requested, so it
''' must be assigned before either method cascades.
''' </summary>
Private cFactoryParent As DataObjectFactory = Nothing
''' <summary>
''' Nothing or empty here makes the Table getter fall back to "relARCampoNorma".
''' </summary>
Private sDataObjectTable As String = String.Empty

#End Region

#Region "IDataObject(Of DataSet)"

''' <summary>
''' Data goes into ds in place and the same instance is returned. Child tables are loaded only when
''' this table's own query returned at least one row.
''' </summary>
Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

    If DataObjectHelper.BeforeFill(Me, ds, command) Then

        Using cmdhelper As New DataObjectCommandHelper(Of relARCampoNormaRow, relARCampoNormaDataTable)(command, AddressOf cmdhelper_Filter)

            ' The code below reads dsSpecifc.relARCampoNorma directly, so ds is expected to be a
            ' cemfuDataSet.
            Dim dsSpecifc As cemfuDataSet = TryCast(ds, cemfuDataSet)
            Dim iRowCount As Integer = 0

            Using tableAdapter_relARCampoNorma As New cemfuDataSetTableAdapters.relARCampoNormaTableAdapter

                ' "Parent1" stays the key when the command has no load parameters or no "Parent"
                ' configuration value.
                Dim sKey As String = "Parent1"

                If command.LoadParameters(String.Empty) IsNot Nothing Then
                    Dim oCfg As Object = command.LoadParameters(String.Empty).Configuration("Parent")
                    ' We get the Adapter to set the FillLoadOption
                    tableAdapter_relARCampoNorma.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    ' The ADO.NET LoadOption set here decides how fetched rows merge with rows
                    ' already in the table that share a primary key.
                    tableAdapter_relARCampoNorma.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                    If oCfg IsNot Nothing Then
                        ' For example, a "Parent" configuration of "Parent2" makes an Item or
                        ' Parent command run FillByParent2 with cmdhelper.SingleRecord.
                        sKey = oCfg.ToString
                    End If
                End If

                ' Item and Parent both pass the single key to the same query. The
                ' "Parent1;Parent2" key and any unknown key load the whole table through the plain
                ' Fill.
                Select Case cmdhelper.KeyType
                    Case enKeyType.Item, enKeyType.Parent

                        If sKey = "Parent1" Then
                            iRowCount = tableAdapter_relARCampoNorma.FillByParent1(dsSpecifc.relARCampoNorma, cmdhelper.SingleRecord)
                        ElseIf sKey = "Parent2" Then
                            iRowCount = tableAdapter_relARCampoNorma.FillByParent2(dsSpecifc.relARCampoNorma, cmdhelper.SingleRecord)
                        ElseIf sKey = "Parent1;Parent2" Then
                            iRowCount = tableAdapter_relARCampoNorma.Fill(dsSpecifc.relARCampoNorma)
                        Else
                            iRowCount = tableAdapter_relARCampoNorma.Fill(dsSpecifc.relARCampoNorma)
                        End If

                    ' The list queries get cmdhelper.MultipleRecords together with ";" as the
                    ' separator, matching the separator used when keys are joined for child
                    ' commands below.
                    Case enKeyType.ItemList, enKeyType.ParentList

                        If sKey = "Parent1" Then
                            iRowCount = tableAdapter_relARCampoNorma.FillByParent1List(dsSpecifc.relARCampoNorma, cmdhelper.MultipleRecords, ";")
                        ElseIf sKey = "Parent2" Then
                            iRowCount = tableAdapter_relARCampoNorma.FillByParent2List(dsSpecifc.relARCampoNorma, cmdhelper.MultipleRecords, ";")
                        ElseIf sKey = "Parent1;Parent2" Then
                            iRowCount = tableAdapter_relARCampoNorma.Fill(dsSpecifc.relARCampoNorma)
                        Else
                            iRowCount = tableAdapter_relARCampoNorma.Fill(dsSpecifc.relARCampoNorma)
                        End If

                    ' Any other KeyType loads every row of the table.
                    Case Else
                        iRowCount = tableAdapter_relARCampoNorma.Fill(dsSpecifc.relARCampoNorma)
                End Select

            End Using

            ' iRowCount is the count reported by the adapter, so a query that returns nothing
            ' skips all child loading.
            If iRowCount > 0 Then

                ' Here we process all Childs
                Dim FillSchedaARCampo As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                Dim FillNorma As Boolean = command.ChildTables.Contains("Norma")


                If FillNorma Or FillSchedaARCampo Then

                    ' The in-memory filter picks its column from KeyType alone (Item and ItemList
                    ' use GUID_Norma, Parent and ParentList use GUIDP_ARCampo), not from the
                    ' "Parent" setting that chose the adapter query.
                    Dim rows As relARCampoNormaRow() = cmdhelper.Filter(dsSpecifc.relARCampoNorma)
                    ' The filter reads the whole in-memory table, not only the rows this call
                    ' fetched, so matching rows already present in ds are passed on to the
                    ' children as well.
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then

                        ' One row is sent to the child as an Item command. Several rows are
                        ' joined into a ";"-separated list, for example "g1;g2;g1", and sent
                        ' as an ItemList command. Duplicate GUIDs are not removed.
                        If rows.Length = 1 Then

                            Dim row As relARCampoNormaRow = rows(0)

                            If FillNorma Then
                                Dim dObj = FactoryParent.Create(Of DataSet)("Norma", True, False)
                                ' The child command is a copy of this one, named by adding the
                                ' child table to the current name. For example, "Load" becomes
                                ' "Load.Norma", and its key is this row's GUID_Norma.
                                Dim cmd As DataObjectCommand = command.GetCopy(command.Name + ".Norma", "Norma", row.GUID_Norma)
                                cmd.KeyType = enKeyType.Item
                                ' The child fills the same ds, so its rows land next to this
                                ' table's rows.
                                dObj.Fill(ds, cmd)
                            End If

                            If FillSchedaARCampo Then
                                Dim dObj = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                ' The scheda child is keyed by the row's GUIDP_ARCampo, not by
                                ' GUID_Norma.
                                Dim cmd As DataObjectCommand = command.GetCopy(command.Name + ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", row.GUIDP_ARCampo)
                                cmd.KeyType = enKeyType.Item
                                dObj.Fill(ds, cmd)
                            End If

                        Else

                            ' A builder stays Nothing when its child was not requested, and the
                            ' IsNot Nothing checks after the loop then skip that child.
                            Dim sbdocFTVRSchedaARCampo As Text.StringBuilder = Nothing
                            Dim sbNorma As Text.StringBuilder = Nothing

                            For Each row As relARCampoNormaRow In rows
                                If FillSchedaARCampo Then
                                    If sbdocFTVRSchedaARCampo Is Nothing Then
                                        ' The first key starts the builder without a separator.
                                        ' Rows with ARCampo keys a, b and a give "a;b;a".
                                        sbdocFTVRSchedaARCampo = New Text.StringBuilder(row.GUIDP_ARCampo.ToString)
                                    Else
                                        sbdocFTVRSchedaARCampo.Append(";")
                                        sbdocFTVRSchedaARCampo.Append(row.GUIDP_ARCampo)
                                    End If
                                End If
                                If FillNorma Then
                                    If sbNorma Is Nothing Then
                                        sbNorma = New Text.StringBuilder(row.GUID_Norma.ToString)
                                    Else
                                        sbNorma.Append(";")
                                        sbNorma.Append(row.GUID_Norma)
                                    End If
                                End If
                            Next

                            If sbNorma IsNot Nothing Then
                                Dim dObj = FactoryParent.Create(Of DataSet)("Norma", True, False)
                                ' The whole joined list travels as the single key of one ItemList
                                ' command, so the child runs once rather than once per row.
                                Dim cmd As DataObjectCommand = command.GetCopy(command.Name + ".Norma", "Norma", sbNorma.ToString)
                                cmd.KeyType = enKeyType.ItemList
                                dObj.Fill(ds, cmd)
                            End If

                            If sbdocFTVRSchedaARCampo IsNot Nothing Then
                                Dim dObj = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                Dim cmd As DataObjectCommand = command.GetCopy(command.Name + ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", sbdocFTVRSchedaARCampo.ToString)
                                cmd.KeyType = enKeyType.ItemList
                                dObj.Fill(ds, cmd)
                            End If


                        End If


                    End If

                End If

            End If


        End Using

    End If

    ' This runs whether or not BeforeFill allowed the load, so the after hook always pairs with
    ' the before hook.
    Call DataObjectHelper.AfterFill(Me, ds, command)

    Return ds

End Function

''' <summary>
''' Child tables are saved before this table's own rows. Deleted rows of this table are then written
''' regardless of the command key. Errors are caught and reported through the command rather than
''' thrown.
''' </summary>
Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update

    If DataObjectHelper.BeforeUpdate(Me, ds, command) Then

        Using cmdhelper As New DataObjectCommandHelper(Of relARCampoNormaRow, relARCampoNormaDataTable)(command, AddressOf cmdhelper_Filter)

            Dim dsSpecifc As cemfuDataSet = TryCast(ds, cemfuDataSet)
            Dim iRowCount As Integer = 0
            ' The summary reads like
            ' "{TOTAL.relARCampoNorma=2;UPDATE.relARCampoNorma=2;TOTAL.relARCampoNorma=1;DELETE.relARCampoNorma=1;}".
            ' An error adds "!" and the message before the closing brace.
            Dim sbReturnValue As New System.Text.StringBuilder("{")

            Try

                Dim aryRows As relARCampoNormaRow() = cmdhelper.Filter(dsSpecifc.relARCampoNorma)

                If aryRows IsNot Nothing AndAlso aryRows.Length > 0 Then

                    Dim UpdateSchedaARCampo As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                    Dim UpdateNorma As Boolean = command.ChildTables.Contains("Norma")

                    Dim dObjSchedaARCampo As IDataObject(Of DataSet) = Nothing
                    Dim dObjNorma As IDataObject(Of DataSet) = Nothing

                    ' TOTAL counts the rows matched by the key, including unchanged ones. It is
                    ' not the number of rows written.
                    sbReturnValue.AppendFormat("TOTAL.{0}={1};", Table, aryRows.Length)

                    If aryRows.Length = 1 Then

                        Dim rowCurrent As relARCampoNormaRow = aryRows(0)

                        If UpdateNorma Then

                            If dObjNorma Is Nothing Then
                                dObjNorma = FactoryParent.Create(Of DataSet)("Norma", True, False)
                            End If

                            ' As in Fill, the single-row child command carries this row's
                            ' GUID_Norma as an Item key.
                            Dim cmd As DataObjectCommand = command.GetCopy(command.Name + ".Norma", "Norma", rowCurrent.GUID_Norma)
                            cmd.KeyType = enKeyType.Item
                            dObjNorma.Update(ds, cmd)

                        End If

                        If UpdateSchedaARCampo Then

                            If dObjSchedaARCampo Is Nothing Then
                                dObjSchedaARCampo = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                            End If

                            Dim cmd As DataObjectCommand = command.GetCopy(command.Name + ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", rowCurrent.GUIDP_ARCampo)
                            cmd.KeyType = enKeyType.Item
                            dObjSchedaARCampo.Update(ds, cmd)

                        End If

                        ' An unchanged row is never sent to the database, and in that case no
                        ' UPDATE entry is added.
                        If rowCurrent.RowState <> DataRowState.Unchanged Then
                            Using data As New cemfuDataSetTableAdapters.relARCampoNormaTableAdapter
                                iRowCount = data.Update(rowCurrent)
                            End Using
                            sbReturnValue.AppendFormat("UPDATE.{0}={1};", Table, iRowCount)
                        End If

                    Else

                        Dim sbdocFTVRSchedaARCampo As Text.StringBuilder = Nothing
                        Dim sbNorma As Text.StringBuilder = Nothing

                        ' The keys are joined the same way as in Fill, one ";"-separated list per
                        ' requested child.
                        If UpdateNorma Or UpdateSchedaARCampo Then

                            For Each row As relARCampoNormaRow In aryRows
                                If UpdateSchedaARCampo Then
                                    If sbdocFTVRSchedaARCampo Is Nothing Then
                                        sbdocFTVRSchedaARCampo = New Text.StringBuilder(row.GUIDP_ARCampo.ToString)
                                    Else
                                        sbdocFTVRSchedaARCampo.Append(";")
                                        sbdocFTVRSchedaARCampo.Append(row.GUIDP_ARCampo)
                                    End If
                                End If
                                If UpdateNorma Then
                                    If sbNorma Is Nothing Then
                                        sbNorma = New Text.StringBuilder(row.GUID_Norma.ToString)
                                    Else
                                        sbNorma.Append(";")
                                        sbNorma.Append(row.GUID_Norma)
                                    End If
                                End If
                            Next

                            If sbNorma IsNot Nothing Then

                                If dObjNorma Is Nothing Then
                                    dObjNorma = FactoryParent.Create(Of DataSet)("Norma", True, False)
                                End If

                                Dim cmd As DataObjectCommand = command.GetCopy(command.Name + ".Norma", "Norma", sbNorma.ToString)
                                cmd.KeyType = enKeyType.ItemList
                                dObjNorma.Update(ds, cmd)

                            End If

                            If sbdocFTVRSchedaARCampo IsNot Nothing Then

                                If dObjSchedaARCampo Is Nothing Then
                                    dObjSchedaARCampo = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                End If

                                Dim cmd As DataObjectCommand = command.GetCopy(command.Name + ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", sbdocFTVRSchedaARCampo.ToString)
                                cmd.KeyType = enKeyType.ItemList
                                dObjSchedaARCampo.Update(ds, cmd)

                            End If

                        End If

                        ' The matched rows are selected again with only Added and ModifiedCurrent
                        ' states, so unchanged rows are not passed to the adapter's Update.
                        aryRows = cmdhelper.Filter(dsSpecifc.relARCampoNorma, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                        If aryRows IsNot Nothing AndAlso aryRows.Length > 0 Then
                            Using data As New cemfuDataSetTableAdapters.relARCampoNormaTableAdapter
                                iRowCount = data.Update(aryRows)
                            End Using
                            ' iRowCount is the number of rows the adapter reports as affected.
                            sbReturnValue.AppendFormat("UPDATE.{0}={1};", Table, iRowCount)
                        End If

                    End If
                End If

                ' Deleted rows are taken from the whole table with DataViewRowState.Deleted, not
                ' through the key filter. They are written even when no rows matched the command
                ' key.
                aryRows = DirectCast(dsSpecifc.relARCampoNorma.Select(String.Empty, String.Empty, DataViewRowState.Deleted), relARCampoNormaRow())

                If aryRows IsNot Nothing AndAlso aryRows.Length > 0 Then
                    ' This second TOTAL entry counts deleted rows only. It follows the earlier
                    ' TOTAL entry for the matched rows.
                    sbReturnValue.AppendFormat("TOTAL.{0}={1};", Table, aryRows.Length)
                    Using data As New cemfuDataSetTableAdapters.relARCampoNormaTableAdapter
                        iRowCount = data.Update(aryRows)
                    End Using
                    sbReturnValue.AppendFormat("DELETE.{0}={1};", Table, iRowCount)
                End If

            Catch ex As System.Data.DBConcurrencyException

                ' The adapter raises a concurrency exception when an update or delete affects no
                ' row. Here it is handled like any other error: "!" and the message go into the
                ' summary, and the command is marked Aborted with the exception stored.
                sbReturnValue.Append("!")
                sbReturnValue.Append(ex.Message)

                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted

            Catch ex As Exception

                ' Work already written before the failure, by children or by this table, is not
                ' undone by this code.
                sbReturnValue.Append("!")
                sbReturnValue.Append(ex.Message)

                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted

            Finally

                ' Running in Finally means the brace is closed and ReturnValue is set on success
                ' and on failure alike.
                sbReturnValue.Append("}")
                command.ReturnValue = sbReturnValue.ToString

            End Try

        End Using

    End If

    ' Like AfterFill, this runs even when BeforeUpdate returned False.
    Call DataObjectHelper.AfterUpdate(Me, ds, command)

    Return ds

End Function

Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
    ' Execute does no work and returns Nothing instead of ds.
    Return Nothing
End Function

Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
    Get
        If lisCompanions Is Nothing Then
            ' The list is created on first read with capacity 10, so callers never receive
            ' Nothing.
            lisCompanions = New List(Of IDataObjectCompanion)(10)
        End If
        Return lisCompanions
    End Get
End Property

Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
    Get
        Return cFactoryParent
    End Get
    Set(value As DataObjectFactory)
        cFactoryParent = value
    End Set
End Property

Public Property Table As String Implements IDataObject(Of DataSet).Table
    Get
        ' Setting Table to an empty string brings back the default name on the next read.
        If String.IsNullOrEmpty(sDataObjectTable) Then
            sDataObjectTable = "relARCampoNorma"
        End If
        Return sDataObjectTable
    End Get
    Set(value As String)
        sDataObjectTable = value
    End Set
End Property

#End Region

#Region "Helper"

''' <summary>
''' Builds a DataTable.Select expression from the helper's KeyType and key values, then stores the
''' selected rows in e.Rows for the helper to return.
''' </summary>
Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of relARCampoNormaRow, relARCampoNormaDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of relARCampoNormaRow, relARCampoNormaDataTable))

    Dim sFilter As String = String.Empty

    Select Case sender.KeyType
        Case enKeyType.Item
            ' MUST return only one row
            sFilter = String.Format(" GUID_Norma = '{0}' ", sender.SingleRecord)
        Case enKeyType.Parent
            ' MUST return only one row
            sFilter = String.Format(" GUIDP_ARCampo = '{0}' ", sender.SingleRecord)
        Case enKeyType.ItemList
            ' MUST return only one or more rows
            sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID_Norma,'System.String') + '%' ", sender.MultipleRecords)
        Case enKeyType.ParentList
            ' MUST return only one or more rows
            sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_ARCampo,'System.String') + '%' ", sender.MultipleRecords)
        Case Else
            ' An empty expression selects every row of the table.
            sFilter = String.Empty
    End Select

    ' A State of 0 means no row-state filter was given, so the overload without a state is used,
    ' which returns current rows only.
    If e.State = 0 Then
        e.Rows = e.Table.Select(sFilter, e.Order)
    Else
        e.Rows = e.Table.Select(sFilter, e.Order, e.State)
    End If

End Sub

#End Region

End Class
