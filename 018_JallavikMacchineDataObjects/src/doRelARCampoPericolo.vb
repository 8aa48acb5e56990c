' Loads and saves rows of the relARCampoPericolo table of the typed cemfuDataSet through its table
' adapter, driven by a DataObjectCommand that carries the key, key type, load settings and the
' child tables wanted. Fill chooses an adapter query from the key type and the "Parent" load
' setting. If the command names norPericolo or docFTVRSchedaARCampo as child tables, it asks the
' parent factory for those data objects and fills them into the same DataSet, keyed from the
' loaded rows. Update runs the same child cascade first, then saves this table's added and
' modified rows, then its deleted rows, and reports counts in the command's ReturnValue. Both
' methods use cmdhelper_Filter to turn the command key into a DataTable.Select expression, and
' both wrap their work in the DataObjectHelper before and after hooks.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

<DataObject("cemfu.sqlclient", "relARCampoPericolo")> _
Public Class doRelARCampoPericolo
    Implements IDataObject(Of DataSet)


#Region " Declarations "

    ''' <summary>
    ''' Collection of companions
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    ''' <summary>
    ''' Reference to the parent factory
    ''' </summary>
    Private cFactoryParent As DataObjectFactory = Nothing
    ''' <summary>
    ''' Table
    ''' </summary>
    Private sDataObjectTable As String = String.Empty

#End Region

#Region " IDataObject Interface "

    ''' <summary>
    ''' Fills ds in place and returns the same instance. The adapter query picks the rows from the
    ''' database, and the command helper then picks the loaded rows whose child keys are followed.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
        ' When BeforeFill returns False, nothing is loaded, but AfterFill below still runs.
        If DataObjectHelper.BeforeFill(Me, ds, command) Then
            ' The helper reads the key and key type from the command and calls cmdhelper_Filter
            ' whenever Filter is asked for matching rows.
            Using cmdhelper As New DataObjectCommandHelper(Of relARCampoPericoloRow, relARCampoPericoloDataTable)(command, AddressOf cmdhelper_Filter)
                Dim dset As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim rows As Integer = 0
                Using da As New relARCampoPericoloTableAdapter
                    ' When the command has no load parameters, or they have no "Parent" setting,
                    ' the Parent1 query is used.
                    Dim sParent As String = "Parent1"
                    ' ClearBeforeFill and FillLoadOption are copied only when the default ("")
                    ' load parameters exist; otherwise the adapter keeps its own settings.
                    If Not (command.LoadParameters("") Is Nothing) Then
                        Dim oparent As Object = command.LoadParameters("").Configuration("Parent")
                        da.ClearBeforeFill = command.LoadParameters("").ClearBeforeFill
                        da.GetAdapter.FillLoadOption = command.LoadParameters("").FillLoadOption
                        If Not (oparent Is Nothing) Then
                            sParent = oparent.ToString
                        End If
                    End If
                    ' A "Parent" value that is not exactly "Parent1" or "Parent2", including
                    ' "Parent1;Parent2", loads the whole table with no key.
                    Select Case cmdhelper.KeyType
                        ' Item and Parent both pass the single key. The value of
                        ' Parent, not the key type, decides which column it is matched
                        ' against.
                        Case enKeyType.Item, enKeyType.Parent
                            If sParent = "Parent1" Then
                                rows = da.FillByParent1(dset.relARCampoPericolo, cmdhelper.SingleRecord)
                            ElseIf sParent = "Parent2" Then
                                rows = da.FillByParent2(dset.relARCampoPericolo, cmdhelper.SingleRecord)
                            ElseIf sParent = "Parent1;Parent2" Then
                                rows = da.Fill(dset.relARCampoPericolo)
                            Else
                                rows = da.Fill(dset.relARCampoPericolo)
                            End If
                        ' List keys are passed as one string joined by ";", for example "g1;g2",
                        ' and the adapter list queries are told that separator.
                        Case enKeyType.ParentList, enKeyType.ItemList
                            If sParent = "Parent1" Then
                                rows = da.FillByParent1List(dset.relARCampoPericolo, cmdhelper.MultipleRecords, ";")
                            ElseIf sParent = "Parent2" Then
                                rows = da.FillByParent2List(dset.relARCampoPericolo, cmdhelper.MultipleRecords, ";")
                            ElseIf sParent = "Parent1;Parent2" Then
                                rows = da.Fill(dset.relARCampoPericolo)
                            Else
                                rows = da.Fill(dset.relARCampoPericolo)
                            End If
                        ' Key types other than the four handled above load every row of the table.
                        Case Else
                            rows = da.Fill(dset.relARCampoPericolo)
                    End Select
                End Using
                ' Le tabelle collegate (figlie)
                If rows > 0 Then
                    ' Child tables are looked at only when the adapter reported at least one
                    ' loaded row.
                    Dim bDO_docFTVRSchedaARCampo As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                    Dim bDO_norPericolo As Boolean = command.ChildTables.Contains("norPericolo")
                    If bDO_norPericolo Or bDO_docFTVRSchedaARCampo Then
                        ' The filter runs over the whole DataTable, so rows loaded before this
                        ' call that match the key also drive the child loads.
                        Dim rowsFiltered As relARCampoPericoloRow() = cmdhelper.Filter(dset.relARCampoPericolo)
                        If Not (rowsFiltered Is Nothing) AndAlso rowsFiltered.Length > 0 Then
                            Dim row As relARCampoPericoloRow
                            ' A single row loads each child with an Item key taken straight from
                            ' that row.
                            If rowsFiltered.Length = 1 Then
                                row = DirectCast(rowsFiltered(0), relARCampoPericoloRow)
                                If bDO_norPericolo Then
                                    ' Each child data object comes from the same factory and fills
                                    ' the same ds, so parent and child rows end up side by side in
                                    ' one DataSet.
                                    Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                    ' The copy's name is this command's name plus the child table,
                                    ' for example "Load.norPericolo" for a command named "Load".
                                    Dim cmd As DataObjectCommand = command.GetCopy(command.Name & ".norPericolo", "norPericolo", row.GUID_norPericolo)
                                    cmd.KeyType = enKeyType.Item
                                    doChild.Fill(ds, cmd)
                                End If
                                If bDO_docFTVRSchedaARCampo Then
                                    Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                    Dim cmd As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", row.GUIDP_ARCampo)
                                    cmd.KeyType = enKeyType.Item
                                    doChild.Fill(ds, cmd)
                                End If
                            Else
                                ' With several rows, the child keys are joined into one list
                                ' and loaded in a single ItemList call. For example,
                                ' three rows give "g1;g2;g3". Keys are not de-duplicated, so
                                ' rows sharing a hazard repeat its GUID.
                                Dim multis As System.Text.StringBuilder = Nothing
                                Dim multip As System.Text.StringBuilder = Nothing
                                For Each row In rowsFiltered
                                    If bDO_docFTVRSchedaARCampo Then
                                        If multip Is Nothing Then
                                            multip = New System.Text.StringBuilder(row.GUIDP_ARCampo.ToString)
                                        Else
                                            multip.Append(";")
                                            multip.Append(row.GUIDP_ARCampo)
                                        End If
                                    End If
                                    If bDO_norPericolo Then
                                        If multis Is Nothing Then
                                            multis = New System.Text.StringBuilder(row.GUID_norPericolo.ToString)
                                        Else
                                            multis.Append(";")
                                            multis.Append(row.GUID_norPericolo)
                                        End If
                                    End If
                                Next
                                ' norPericolo is always filled before docFTVRSchedaARCampo, in
                                ' both the single-row and the multi-row branch.
                                If Not (multis Is Nothing) Then
                                    Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                    Dim cmd As DataObjectCommand = command.GetCopy(command.Name & ".norPericolo", "norPericolo", multis.ToString())
                                    cmd.KeyType = enKeyType.ItemList
                                    doChild.Fill(ds, cmd)
                                End If
                                If Not (multip Is Nothing) Then
                                    Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                    Dim cmd As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", multip.ToString())
                                    cmd.KeyType = enKeyType.ItemList
                                    doChild.Fill(ds, cmd)
                                End If
                            End If
                        End If
                    End If
                End If
            End Using
        End If
        ' Runs whether or not BeforeFill allowed the load.
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function

    ''' <summary>
    ''' Saves child tables first, then this table's added and modified rows, then its deleted rows.
    ''' All errors are caught, so the outcome is read from the command's ReturnValue, CommandState
    ''' and LastException, not from an exception.
    ''' </summary>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of relARCampoPericoloRow, relARCampoPericoloDataTable)(command, AddressOf cmdhelper_Filter)
                Dim dset As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim rows As Integer = 0
                ' Collects a summary such as
                ' "{TOTAL.relARCampoPericolo=3;UPDATE.relARCampoPericolo=3;}". After a failure it
                ' ends with "!" and the exception message before the closing brace.
                Dim sbuilder As New System.Text.StringBuilder("{")
                Try
                    ' Prima figlie
                    Dim rowsFiltered As relARCampoPericoloRow() = cmdhelper.Filter(dset.relARCampoPericolo)
                    If Not (rowsFiltered Is Nothing) AndAlso rowsFiltered.Length > 0 Then
                        Dim cmd As DataObjectCommand
                        Dim bDO_docFTVRSchedaARCampo As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                        Dim bDO_norPericolo As Boolean = command.ChildTables.Contains("norPericolo")
                        Dim doChild As IDataObject(Of DataSet) = Nothing
                        Dim doChild1 As IDataObject(Of DataSet) = Nothing
                        ' TOTAL counts the rows matched by the command key, not the rows that were
                        ' written.
                        sbuilder.AppendFormat("TOTAL.{0}={1};", Table, rowsFiltered.Length)
                        If rowsFiltered.Length = 1 Then
                            Dim row = DirectCast(rowsFiltered(0), relARCampoPericoloRow)
                            If bDO_norPericolo Then
                                ' Each child data object is created once per Update and reused for
                                ' its call.
                                If doChild1 Is Nothing Then
                                    doChild1 = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                End If
                                cmd = command.GetCopy(command.Name & ".norPericolo", "norPericolo", row.GUID_norPericolo)
                                cmd.KeyType = enKeyType.Item
                                doChild1.Update(ds, cmd)
                            End If
                            If bDO_docFTVRSchedaARCampo Then
                                If doChild Is Nothing Then
                                    doChild = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                End If
                                cmd = command.GetCopy(command.Name & ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", row.GUIDP_ARCampo)
                                cmd.KeyType = enKeyType.Item
                                doChild.Update(ds, cmd)
                            End If
                            ' A single row is written only when it has pending changes. The
                            ' adapter returns the number of rows affected, which is recorded as
                            ' UPDATE.
                            If Not (row.RowState = DataRowState.Unchanged) Then
                                Using da As New relARCampoPericoloTableAdapter
                                    rows = da.Update(row)
                                End Using
                                sbuilder.AppendFormat("UPDATE.{0}={1};", Table, rows)
                            End If
                        Else
                            ' With several rows, the child keys are joined as in Fill, for example
                            ' "g1;g2;g3" for three rows, and each child is updated once with an
                            ' ItemList key.
                            Dim multis As System.Text.StringBuilder = Nothing
                            Dim multip As System.Text.StringBuilder = Nothing
                            If bDO_norPericolo Or bDO_docFTVRSchedaARCampo Then
                                For Each row In rowsFiltered
                                    If bDO_docFTVRSchedaARCampo Then
                                        If multip Is Nothing Then
                                            multip = New System.Text.StringBuilder(row.GUIDP_ARCampo.ToString)
                                        Else
                                            multip.Append(";")
                                            multip.Append(row.GUIDP_ARCampo.ToString)
                                        End If
                                    End If
                                    If bDO_norPericolo Then
                                        If multis Is Nothing Then
                                            multis = New System.Text.StringBuilder(row.GUID_norPericolo.ToString)
                                        Else
                                            multis.Append(";")
                                            multis.Append(row.GUID_norPericolo.ToString)
                                        End If
                                    End If
                                Next
                            End If
                            If Not (multis Is Nothing) Then
                                If doChild1 Is Nothing Then
                                    doChild1 = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                End If
                                cmd = command.GetCopy(command.Name & ".norPericolo", "norPericolo", multis.ToString())
                                cmd.KeyType = enKeyType.ItemList
                                doChild1.Update(ds, cmd)
                            End If
                            If Not (multip Is Nothing) Then
                                If doChild Is Nothing Then
                                    doChild = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                End If
                                cmd = command.GetCopy(command.Name & ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", multip.ToString())
                                cmd.KeyType = enKeyType.ItemList
                                doChild.Update(ds, cmd)
                            End If
                            ' Only added and changed rows among those matching the key are saved
                            ' here. Deleted rows are left for the step below.
                            Dim rowsSaved As relARCampoPericoloRow() = cmdhelper.Filter(dset.relARCampoPericolo, (DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            If Not (rowsSaved Is Nothing) AndAlso rowsSaved.Length > 0 Then
                                Using da As New relARCampoPericoloTableAdapter
                                    rows = da.Update(rowsSaved)
                                End Using
                                sbuilder.AppendFormat("UPDATE.{0}={1};", Table, rows)
                            End If
                        End If
                    End If
                    ' Deleted rows are taken from the whole table, whatever the command key,
                    ' because a deleted row has no current values left to filter on.
                    Dim rowsDeleted As relARCampoPericoloRow() = DirectCast(dset.relARCampoPericolo.Select(String.Empty, String.Empty, DataViewRowState.Deleted), relARCampoPericoloRow())
                    If Not (rowsDeleted Is Nothing) AndAlso rowsDeleted.Length > 0 Then
                        ' A second TOTAL entry is added for deletions, so the summary can hold
                        ' TOTAL twice, for example
                        ' "TOTAL.relARCampoPericolo=2;UPDATE...=2;TOTAL...=1;DELETE...=1;".
                        sbuilder.AppendFormat("TOTAL.{0}={1};", Table, rowsDeleted.Length)
                        Using da As New relARCampoPericoloTableAdapter
                            rows = da.Update(rowsDeleted)
                        End Using
                        sbuilder.AppendFormat("DELETE.{0}={1};", Table, rows)
                    End If
                Catch dbc As System.Data.DBConcurrencyException
                    'Aggiorna il command state
                    sbuilder.Append("!")
                    sbuilder.Append(dbc.Message)
                    ' The failure is recorded on the command and marks it Aborted. Steps after the
                    ' failing one do not run, but child updates that already finished stay done.
                    command.LastException = dbc
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch ex As Exception
                    sbuilder.Append("!")
                    sbuilder.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    ' ReturnValue is set on success and on failure alike, always closed with "}".
                    sbuilder.Append("}")
                    command.ReturnValue = sbuilder.ToString
                End Try
            End Using
        End If
        ' Runs even when BeforeUpdate refused the update.
        DataObjectHelper.AfterUpdate(Me, ds, command)
        Return ds
    End Function

    ''' <summary>
    ''' Does no work and returns Nothing rather than ds.
    ''' </summary>
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
        Return Nothing
    End Function

    ''' <summary>
    ''' Collection of companions. This property is lazy loaded, but it will always return a valid object. To determine whether companions are present you can check the Count property.
    ''' </summary>
    ''' <value>The Companions property gets the Companions value.</value>
    Public ReadOnly Property Companions() As System.Collections.Generic.List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            ' Created on first read with room for 10 entries, so callers never get Nothing.
            If (Me.lisCompanions Is Nothing) Then
                Me.lisCompanions = New System.Collections.Generic.List(Of IDataObjectCompanion)(10)
            End If
            Return Me.lisCompanions
        End Get
    End Property

    ''' <summary>
    ''' Reference to the parent factory.
    ''' </summary>
    ''' <value>The FactoryParent property gets/sets the FactoryParent value.</value>
    Public Property FactoryParent() As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return Me.cFactoryParent
        End Get
        Set
            Me.cFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Table.
    ''' </summary>
    ''' <value>The Table property gets/sets the Table value.</value>
    Public Property Table() As String Implements IDataObject(Of DataSet).Table
        Get
            ' An unset or empty name falls back to "relARCampoPericolo". Setting it to an empty
            ' string restores the default on the next read.
            If (String.IsNullOrEmpty(Me.sDataObjectTable)) Then
                Me.sDataObjectTable = "relARCampoPericolo"
            End If
            Return Me.sDataObjectTable
        End Get
        Set
            Me.sDataObjectTable = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the DataTable.Select expression that the command helper uses to pick rows.
    ''' Item matches GUID_norPericolo and Parent matches GUIDP_ARCampo.
    ''' </summary>
    Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of relARCampoPericoloRow, relARCampoPericoloDataTable), e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of relARCampoPericoloRow, relARCampoPericoloDataTable))

        ' With a key type not handled below, the expression stays empty and Select returns every
        ' row of the table.
        Dim strFilter As String = String.Empty
        'filtra le tabelle
        Select Case sender.KeyType
            Case enKeyType.Item
                ' Values are placed between quotes in the expression, so a GUID key compares as
                ' text against the column.
                strFilter = String.Format(" GUID_norPericolo = '{0}' ", sender.SingleRecord)
            Case enKeyType.Parent
                strFilter = String.Format(" GUIDP_ARCampo = '{0}' ", sender.SingleRecord)
            Case enKeyType.ItemList
                ' List matching is a substring test of each row's key text against the whole
                ' joined list. With "g1;g2", a row matches when its GUID_norPericolo text occurs
                ' anywhere in that string.
                strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID_norPericolo,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_ARCampo,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                strFilter = String.Empty
        End Select
        ' A State of 0 means no row state was asked for, so the two-argument Select is used, which
        ' returns current rows. Otherwise only rows in the given states are returned, as Update
        ' does for added and modified rows.
        If (e.State = 0) Then
            e.Rows = DirectCast(e.Table.Select(strFilter, e.Order), relARCampoPericoloRow())
        Else
            e.Rows = DirectCast(e.Table.Select(strFilter, e.Order, e.State), relARCampoPericoloRow())
        End If

    End Sub

#End Region

End Class
