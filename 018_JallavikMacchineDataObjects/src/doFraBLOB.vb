' Exposes the fraBLOB table of the cemfu typed dataset as a data object. Fill picks one
' table-adapter query from the command's key type and its "Lite" and "Parent" load settings.
' Update saves added and modified rows, then deleted rows, and reports the counts in a
' brace-wrapped string. Execute routes named commands to FillByLogo or RemoveUnUsedCartelloBLOB.
' Each entry point does its work only when the matching DataObjectHelper Before call returns True,
' while the After call always runs. Fill and Update share cmdhelper_Filter, which turns the
' command key into a DataTable.Select expression.
Imports cem = Jallavik.Macchine.Datasets
Imports cef = Jallavik.Framework
Imports cdo = Jallavik.DataObjects.Library
Imports System.Data.SqlClient

<cdo.DataObject("cemfu.sqlclient", "fraBLOB")> _
Public Class doFraBLOB
    Implements cdo.Interfaces.IDataObject(Of DataSet)


    ''' <summary>
    ''' ds must be a cemfuDataSet, because TryCast gives Nothing for any other type and data.fraBLOB
    ''' is then dereferenced; the same ds instance is returned after AfterFill.
    ''' </summary>
    Public Function Fill(ByVal ds As System.Data.DataSet, ByVal command As cdo.DataObjectCommand) As System.Data.DataSet Implements cdo.Interfaces.IDataObject(Of System.Data.DataSet).Fill
        If cdo.DataObjectHelper.BeforeFill(Me, ds, command) Then

            ' The helper gets cmdhelper_Filter as its filter callback; Fill reads only KeyType,
            ' SingleRecord and MultipleRecords from it, and the helper is disposed when the block
            ' ends.
            Using _
                cmdhelper As _
                    New cdo.DataObjectCommandHelper(Of cem.cemfuDataSet.fraBLOBRow, cem.cemfuDataSet.fraBLOBDataTable) _
                    (command, AddressOf cmdhelper_Filter)
                Dim data As cem.cemfuDataSet = TryCast(ds, cem.cemfuDataSet)
                Dim rowsaffected As Integer = 0

                Dim bIsLite As Boolean = False
                Dim sParentLevel As String = String.Empty
                Using da As New cem.cemfuDataSetTableAdapters.fraBLOBTableAdapter()

                    ' With no LoadParameters, the adapter keeps its own ClearBeforeFill and
                    ' FillLoadOption settings, the full (non-Lite) queries are used and the parent
                    ' level stays empty.
                    If command.LoadParameters IsNot Nothing Then
                        Dim vLite As New Object
                        Dim vParent As New Object


                        vLite = command.LoadParameters.Configuration("Lite")
                        vParent = command.LoadParameters.Configuration("Parent")
                        ' Nuova feature Fill ClearBeforeFill
                        da.ClearBeforeFill = command.LoadParameters.ClearBeforeFill
                        ' Nuova feature FillLoadOption, 
                        da.GetAdapter.FillLoadOption = command.LoadParameters.FillLoadOption

                        ' Only the presence of a "Lite" entry matters: any value that is not
                        ' Nothing selects the Lite queries, so a stored False still selects them.
                        bIsLite = (vLite IsNot Nothing)
                        ' The Parent value is turned into text and then matched against "Societa",
                        ' "Azienda" or "Macchina" in the Parent and ParentList branches.
                        If (vParent IsNot Nothing) Then
                            sParentLevel = vParent.ToString()
                        End If

                    End If

                    ' The key type chooses the query family: Item loads one BLOBGUID, Parent loads
                    ' by one parent key at the given level, ItemList and ParentList take several
                    ' keys in one string, and any other type loads the whole table.
                    Select Case cmdhelper.KeyType
                        Case cdo.Enums.enKeyType.Item
                            If bIsLite Then
                                rowsaffected = da.FillLiteByBLOBGUID(data.fraBLOB, cmdhelper.SingleRecord)
                            Else
                                rowsaffected = da.FillByBLOBGUID(data.fraBLOB, cmdhelper.SingleRecord)
                            End If
                        ' A parent level other than the three listed strings runs no query, and
                        ' that includes the empty level used when no "Parent" entry was given; the
                        ' table is left as it was and rowsaffected stays 0.
                        Case cdo.Enums.enKeyType.Parent
                            If bIsLite Then
                                Select Case sParentLevel
                                    Case "Societa"
                                        rowsaffected = da.FillLiteByParentSocieta(data.fraBLOB, cmdhelper.SingleRecord)
                                    Case "Azienda"
                                        rowsaffected = da.FillLiteByParentAzienda(data.fraBLOB, cmdhelper.SingleRecord)
                                    Case "Macchina"
                                        rowsaffected = da.FillLiteByParentMacchina(data.fraBLOB, cmdhelper.SingleRecord)
                                End Select
                            Else
                                Select Case sParentLevel
                                    Case "Societa"
                                        rowsaffected = da.FillByParentSocieta(data.fraBLOB, cmdhelper.SingleRecord)
                                    Case "Azienda"
                                        rowsaffected = da.FillByParentAzienda(data.fraBLOB, cmdhelper.SingleRecord)
                                    Case "Macchina"
                                        rowsaffected = da.FillByParentMacchina(data.fraBLOB, cmdhelper.SingleRecord)
                                End Select
                            End If

                        Case cdo.Enums.enKeyType.ItemList
                            If bIsLite Then
                                ' Every list query here gets ";" as its separator argument
                                ' together with MultipleRecords.
                                rowsaffected = da.FillLiteByItemList(data.fraBLOB, cmdhelper.MultipleRecords, ";")
                            Else
                                rowsaffected = da.FillByItemList(data.fraBLOB, cmdhelper.MultipleRecords, ";")
                            End If
                        Case cdo.Enums.enKeyType.ParentList
                            If bIsLite Then
                                Select Case sParentLevel
                                    Case "Societa"
                                        rowsaffected = da.FillLiteByParentListSocieta(data.fraBLOB, cmdhelper.MultipleRecords, ";")
                                    Case "Azienda"
                                        rowsaffected = da.FillLiteByParentListAzienda(data.fraBLOB, cmdhelper.MultipleRecords, ";")
                                    Case "Macchina"
                                        rowsaffected = da.FillLiteByParentListMacchina(data.fraBLOB, cmdhelper.MultipleRecords, ";")
                                End Select
                            Else
                                Select Case sParentLevel
                                    Case "Societa"
                                        rowsaffected = da.FillByParentListSocieta(data.fraBLOB, cmdhelper.MultipleRecords, ";")
                                    Case "Azienda"
                                        rowsaffected = da.FillByParentListAzienda(data.fraBLOB, cmdhelper.MultipleRecords, ";")
                                    Case "Macchina"
                                        rowsaffected = da.FillByParentListMacchina(data.fraBLOB, cmdhelper.MultipleRecords, ";")
                                End Select
                            End If


                        ' For any other key type the whole table is loaded, and the adapter's row
                        ' count is not stored.
                        Case Else
                            If bIsLite Then
                                da.FillLite(data.fraBLOB)
                            Else
                                da.Fill(data.fraBLOB)
                            End If
                    End Select

                End Using

            End Using
        End If
        ' AfterFill also runs when BeforeFill returned False and no query ran.
        cdo.DataObjectHelper.AfterFill(Me, ds, command)
        Return ds

    End Function

    ''' <summary>
    ''' Changes are written in two passes, first added and modified rows and then deleted rows, and
    ''' each pass uses its own adapter. Errors are not rethrown: they are recorded on the command.
    ''' </summary>
    Public Function Update(ByVal ds As System.Data.DataSet, ByVal command As cdo.DataObjectCommand) As System.Data.DataSet Implements cdo.Interfaces.IDataObject(Of System.Data.DataSet).Update
        If cdo.DataObjectHelper.BeforeUpdate(Me, ds, command) Then

            Using _
                cmdhelper As _
                    New cdo.DataObjectCommandHelper(Of cem.cemfuDataSet.fraBLOBRow, cem.cemfuDataSet.fraBLOBDataTable) _
                    (command, AddressOf cmdhelper_Filter)

                Dim data As cem.cemfuDataSet = TryCast(ds, cem.cemfuDataSet)
                Dim rowsaffected As Integer = 0

                ' Example: three changed rows that are all saved and one saved deletion give
                ' "{TOTAL.fraBLOB=3;UPDATE.fraBLOB=3;TOTAL.fraBLOB=1;DELETE.fraBLOB=1;}". With no
                ' pending changes the result is "{}".
                Dim sbMessage As New System.Text.StringBuilder("{")
                Try
                    Dim rows() As cem.cemfuDataSet.fraBLOBRow
                    ' cmdhelper_Filter, the helper's registered callback, builds the select
                    ' expression. For Item and ItemList keys only matching rows are taken. For
                    ' other key types the expression is empty, so every row in the requested
                    ' states is saved.
                    rows = cmdhelper.Filter(data.fraBLOB, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        sbMessage.AppendFormat("TOTAL.{0}={1};", Table, rows.Length)
                        Using da As New cem.cemfuDataSetTableAdapters.fraBLOBTableAdapter()
                            ' DataAdapter.Update on a row array returns the number of rows it
                            ' saved; a concurrency conflict raises DBConcurrencyException and
                            ' skips the deleted-row pass.
                            rowsaffected = da.Update(rows)
                        End Using
                        sbMessage.AppendFormat("UPDATE.{0}={1};", Table, rowsaffected)
                    End If
                    ' Deleted rows need their own Select, because DataViewRowState.Deleted is not
                    ' part of the first pass's state mask.
                    rows = cmdhelper.Filter(data.fraBLOB, DataViewRowState.Deleted)
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        sbMessage.AppendFormat("TOTAL.{0}={1};", Table, rows.Length)
                        Using da As New cem.cemfuDataSetTableAdapters.fraBLOBTableAdapter()
                            rowsaffected = da.Update(rows)
                        End Using
                        sbMessage.AppendFormat("DELETE.{0}={1};", Table, rowsaffected)
                    End If
                Catch dbex As System.Data.DBConcurrencyException
                    ' Both catch branches set the Aborted state; only a concurrency failure
                    ' adds its message text, while any other error adds just "!".
                    sbMessage.Append(dbex.Message)
                    ' The caller must check CommandState and LastException, since ds is returned
                    ' normally after an abort. Example: if the first save fails with a
                    ' non-concurrency error, ReturnValue becomes "{TOTAL.fraBLOB=2;!}".
                    command.LastException = dbex
                    command.CommandState = cdo.Enums.enDataObjectCommandState.Aborted
                Catch ex As System.Exception
                    sbMessage.Append("!")
                    command.LastException = ex
                    command.CommandState = cdo.Enums.enDataObjectCommandState.Aborted
                Finally
                    sbMessage.Append("}")
                    ' This runs in the Finally block, so ReturnValue is set on success and on
                    ' every caught failure.
                    command.ReturnValue = sbMessage.ToString()

                End Try

            End Using

        End If
        ' AfterUpdate runs whether BeforeUpdate allowed the work, the work succeeded, or it was
        ' aborted.
        cdo.DataObjectHelper.AfterUpdate(Me, ds, command)

        Return ds
    End Function

    Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As cdo.DataObjectCommand) As System.Data.DataSet Implements cdo.Interfaces.IDataObject(Of System.Data.DataSet).Execute
        If cdo.DataObjectHelper.BeforeExecute(Me, ds, command) Then

            ' Names are compared in lower case, so "FillByLogo" and "fillbylogo" both match. An
            ' unknown name does nothing apart from the Before and After hooks.
            Select Case command.Name.ToLowerInvariant

                Case "fillbylogo"
                    ' FillByLogo runs its own BeforeFill and AfterFill hooks, so these fire inside
                    ' the Execute hooks, and its returned dataset replaces ds.
                    ds = FillByLogo(ds, command)

                Case "removeunusedcartelloblob"
                    ' The return value is dropped here, so the Nothing that
                    ' RemoveUnUsedCartelloBLOB returns on error never reaches the caller; ds is
                    ' returned unchanged.
                    RemoveUnUsedCartelloBLOB(ds, command)

            End Select


        End If
        cdo.DataObjectHelper.AfterExecute(Me, ds, command)
        Return ds
    End Function

    Private lisCompanions As List(Of cdo.Interfaces.IDataObjectCompanion) = Nothing
    Public ReadOnly Property Companions() As System.Collections.Generic.List(Of cdo.Interfaces.IDataObjectCompanion) Implements cdo.Interfaces.IDataObject(Of System.Data.DataSet).Companions
        Get
            If (lisCompanions Is Nothing) Then
                ' The list is created on the first read with capacity 10, and every later read
                ' returns that same instance, so callers add companions to it directly.
                lisCompanions = New List(Of cdo.Interfaces.IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    Private cFactoryParent As cdo.DataObjectFactory = Nothing
    Public Property FactoryParent() As cdo.DataObjectFactory Implements cdo.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(ByVal value As cdo.DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    Private sDataObjectTable As String = String.Empty
    Public Property Table() As String Implements cdo.Interfaces.IDataObject(Of System.Data.DataSet).Table
        Get
            ' Setting Table to Nothing or "" does not blank it: the next read falls back to
            ' "fraBLOB", which is also the label in Update's return text.
            If String.IsNullOrEmpty(sDataObjectTable) Then sDataObjectTable = "fraBLOB"
            Return sDataObjectTable
        End Get
        Set(ByVal value As String)
            sDataObjectTable = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a DataTable.Select expression from the helper's key and puts the typed matching rows
    ''' in e.Rows. Example: for an ItemList key "a;b", a row matches when its GUID text appears
    ''' anywhere in "a;b". Parent, ParentList and other keys produce an empty expression, which
    ''' matches all rows.
    ''' </summary>
    Private Overloads Sub cmdhelper_Filter(ByVal sender As cdo.DataObjectCommandHelper(Of cem.cemfuDataSet.fraBLOBRow, cem.cemfuDataSet.fraBLOBDataTable), ByVal e As cdo.Events.DataObjectCommandHelperFilterCancelEventArgs(Of cem.cemfuDataSet.fraBLOBRow, cem.cemfuDataSet.fraBLOBDataTable))
        Dim sWhere As String = String.Empty

        Select Case sender.KeyType
            Case cdo.Enums.enKeyType.Item
                sWhere = String.Format(" GUID = '{0}'", sender.SingleRecord)
            Case cdo.Enums.enKeyType.Parent
                sWhere = String.Empty
            Case cdo.Enums.enKeyType.ItemList
                sWhere = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
            Case cdo.Enums.enKeyType.ParentList
                sWhere = String.Empty
            Case Else
                sWhere = String.Empty
        End Select


        ' With no state requested, Select uses the two-argument overload, which returns only
        ' current rows; otherwise the requested state mask limits the result.
        If e.State = DataViewRowState.None Then
            ' A typed DataTable's Select returns an array of its own row type, so the DirectCast
            ' to fraBLOBRow() holds.
            e.Rows = DirectCast(e.Table.Select(sWhere, e.Order), cem.cemfuDataSet.fraBLOBRow())
        Else
            e.Rows = DirectCast(e.Table.Select(sWhere, e.Order, e.State), cem.cemfuDataSet.fraBLOBRow())
        End If
    End Sub

    Public Function FillIndex(ByVal ds As DataSet, ByVal command As cdo.DataObjectCommand) As clIndexDataset
        Return Nothing
    End Function

    ''' <summary>
    ''' Carica la tabella fraBLOB con il Logo della Società
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <param name="command"></param>
    ''' <returns></returns>
    Public Function FillByLogo(ByVal ds As System.Data.DataSet, ByVal command As cdo.DataObjectCommand) As System.Data.DataSet
        ' The image types to load come from KeyValue, which can be a sequence of clImageStandard
        ' or a single one; any other value, including Nothing, keeps the default of Logo alone.
        ' Example: KeyValue {Logo, X} runs FillByTipo twice.
        If cdo.DataObjectHelper.BeforeFill(Me, ds, command) Then

            Dim data As cem.cemfuDataSet = TryCast(ds, cem.cemfuDataSet)

            Dim aTipi() As cef.Core.clImageStandard = {cef.Core.clImageStandard.Logo}
            If command.KeyValue IsNot Nothing AndAlso TypeOf (command.KeyValue) Is IEnumerable(Of cef.Core.clImageStandard) Then
                ' The sequence is copied into an array once; an empty sequence gives a length of
                ' 0, so no query runs and the table is not cleared.
                aTipi = New List(Of cef.Core.clImageStandard)(DirectCast(command.KeyValue, IEnumerable(Of cef.Core.clImageStandard))).ToArray()
            ElseIf command.KeyValue IsNot Nothing AndAlso TypeOf (command.KeyValue) Is cef.Core.clImageStandard Then
                aTipi = {DirectCast(command.KeyValue, cef.Core.clImageStandard)}
            End If

            ' Caricamento delle righe dal database
            If aTipi IsNot Nothing AndAlso aTipi.Length > 0 Then
                Using da As New cem.cemfuDataSetTableAdapters.fraBLOBTableAdapter()
                    For Each t As cef.Core.clImageStandard In aTipi
                        ' Only the first FillByTipo call uses the adapter's starting
                        ' ClearBeforeFill value; later types are added to the rows already loaded.
                        da.FillByTipo(data.fraBLOB, t.Type)
                        da.ClearBeforeFill = False      ' dopo la prima volta non deve più svuotarsi
                    Next
                End Using
            End If

        End If

        cdo.DataObjectHelper.AfterFill(Me, ds, command)

        Return ds
    End Function

    ''' <summary>
    ''' KeyValue must be a norCartelloRow, because the implicit conversion throws for other types
    ''' and the catch then returns Nothing. The method only marks the linked BLOB row as deleted;
    ''' the database row is removed later by Update's deleted-row pass.
    ''' </summary>
    Public Function RemoveUnUsedCartelloBLOB(ByRef ds As DataSet, ByVal command As cdo.DataObjectCommand) As DataSet
        Try
            ' Recupera la riga di Cartello
            Dim drC As cem.cemfuDataSet.norCartelloRow = command.KeyValue

            ' Recupera il BLOB
            Dim drB As cem.cemfuDataSet.fraBLOBRow = If(drC Is Nothing, Nothing, drC.fraBLOBRow)
            ' A Cartello row with no related fraBLOB row leaves everything unchanged.
            If (drC IsNot Nothing AndAlso drB IsNot Nothing) Then


                ' Verifica se è in stato di rimozione
                If (drB.RowState <> DataRowState.Deleted) Then

                    ' Verifica se il BLOB Locale non era stato già aggiunto e Salvato,
                    ' pertanto può essere eliminato dalla collezione dei Record localmente
                    If (drB.RowState = DataRowState.Added) Then
                        ' Marca come Rimuovibile il record BLOB Associato
                        drB.Delete()

                    Else
                        Dim sConnectionString As String = cef.App.BaseApp.Current.ConnectionMan.MyConnection("doFraBLOB.RemoveUnUsedBLOB").ToString
                        ' The current Cartello's own GUID is excluded, so its own link to the BLOB
                        ' is not counted. The count reads the saved database, not changes still
                        ' pending in the local dataset.
                        Const cSQL As String = " SELECT COUNT (GUID) FROM norCartello WHERE GUID <> @GUIDCartello AND GUIDF_fraBLOB = @GUIDBLOB "
                        Dim cCount As Object = Nothing

                        ' Controlla se il BLOB è usato da altri Cartelli
                        Using cn As New SqlConnection(sConnectionString)
                            cn.Open()
                            Using sqlComm As New System.Data.SqlClient.SqlCommand(cSQL, cn)
                                sqlComm.Parameters.AddWithValue("@GUIDCartello", drC.GUID)
                                sqlComm.Parameters.AddWithValue("@GUIDBLOB", drB.GUID)
                                ' COUNT always returns one number, and the BLOB row is marked for
                                ' deletion only when that number is 0.
                                cCount = sqlComm.ExecuteScalar
                            End Using
                            If (cn.State = ConnectionState.Open) Then cn.Close()
                        End Using

                        ' Il BLOB non è usato da altri Cartelli, ed è possibile proseguire
                        If (cCount IsNot Nothing AndAlso IsNumeric(cCount) AndAlso CInt(cCount) = 0) Then

                            ' Marca come Rimuovibile il record BLOB Associato
                            drB.Delete()
                        End If
                    End If
                End If



            End If


        Catch ex As Exception
            ' Any failure, such as a bad KeyValue type or a database error, is logged, and the
            ' method returns Nothing instead of rethrowing.
            cef.App.BaseApp.Current.GlobalLogger.Append(ex)
            ' Errore di Dataset
            Return Nothing

        End Try

        ' ds is returned as the same reference, whether or not a BLOB row was marked.
        Return ds
    End Function

End Class
