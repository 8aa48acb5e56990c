' Reads and writes the UtenteSessione table of a cemfuDataSet. Fill loads rows through a typed
' table adapter, picking the query from the command's key type. Update sends added and modified
' rows first and deleted rows second, and records a summary string in command.ReturnValue. Execute
' passes the "fillindex" command to FillIndex, which reads GUID pairs directly over SqlClient into
' an index dataset and queues delete commands. Each public operation is gated by a
' DataObjectHelper Before call, and its After call runs either way; Tracer supplies debug-logging
' handlers for those events.
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports System.Text
Imports Jallavik.Framework.Core.Log
Imports Jallavik.DataObjects.Library.Dataset.Helper
Imports Jallavik.Framework.App

''' <summary>
''' Fill, Update and Execute use the passed DataSet through TryCast to cemfuDataSet, so the caller
''' must pass a cemfuDataSet that holds an UtenteSessione table.
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "UtenteSessione")>
Public Class doUtenteSessione
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' Stays Nothing until Companions is first read, which creates it with capacity 10.
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    Private cFactoryParent As DataObjectFactory = Nothing

    ''' <summary>
    ''' An empty value stands for the default name; the Table getter replaces it with
    ''' "UtenteSessione".
    ''' </summary>
    Private sDataObjectTable As String = String.Empty
    Public Function Fill(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements Interfaces.IDataObject(Of System.Data.DataSet).Fill
        ' The load runs only when BeforeFill returns True, but AfterFill below runs in both cases,
        ' so companions see refused fills as well.
        If DataObjectHelper.BeforeFill(Me, ds, command) = True Then
            ' The helper decodes the command's key into KeyType, SingleRecord and MultipleRecords;
            ' cmdhelper_Filter is handed over as its row-filter callback.
            Using cmdhelper As New DataObjectCommandHelper(Of UtenteSessioneRow, UtenteSessioneDataTable)(command, AddressOf cmdhelper_Filter)
                Dim xds As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim affectedRows As Integer = 0
                Using da As New UtenteSessioneTableAdapter()
                    ' When load parameters exist for the empty name, they override the adapter's
                    ' ClearBeforeFill and FillLoadOption; otherwise the adapter keeps its own
                    ' settings.
                    If command.LoadParameters(String.Empty) IsNot Nothing Then
                        da.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        da.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                    End If

                    ' Item and Parent load by one GUID or parent GUID, and the list cases pass a
                    ' ';'-separated string to the adapter; any other key type loads the whole
                    ' table.
                    Select Case cmdhelper.KeyType

                        Case enKeyType.Item
                            affectedRows = da.FillByItem(xds.UtenteSessione, cmdhelper.SingleRecord)

                        Case enKeyType.Parent
                            affectedRows = da.FillByParent(xds.UtenteSessione, cmdhelper.SingleRecord)

                        Case enKeyType.ItemList
                            affectedRows = da.FillByItemList(xds.UtenteSessione, cmdhelper.MultipleRecords, ";")

                        Case enKeyType.ParentList
                            affectedRows = da.FillByParentList(xds.UtenteSessione, cmdhelper.MultipleRecords, ";")

                        Case Else
                            affectedRows = da.Fill(xds.UtenteSessione)

                    End Select
                End Using
            End Using
        End If
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds

    End Function
    ''' <summary>
    ''' Writes pending changes for this table and never throws from the adapter calls, because
    ''' errors are captured into the command instead.
    ''' </summary>
    Public Function Update(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements Interfaces.IDataObject(Of System.Data.DataSet).Update
        If DataObjectHelper.BeforeUpdate(Me, ds, command) = True Then
            Using cmdhelper As New DataObjectCommandHelper(Of UtenteSessioneRow, UtenteSessioneDataTable)(command, AddressOf cmdhelper_Filter)
                Dim xds As cemfuDataSet = TryCast(ds, cemfuDataSet)

                Dim affectedRows As Integer = 0
                ' Accumulates a brace-wrapped summary; for example, two modified rows followed by
                ' one deleted row give
                ' "{TOTAL.UtenteSessione=2;UPDATE.UtenteSessione=2;TOTAL.UtenteSessione=1;DELETE.UtenteSessione=1;}"
                ' when the adapter reports those counts.
                Dim retExec As New Text.StringBuilder("{")
                Try
                    Dim different_rows As UtenteSessioneRow() = cmdhelper.Filter(xds.UtenteSessione)
                    If different_rows IsNot Nothing AndAlso different_rows.Length > 0 Then

                        retExec.AppendFormat("TOTAL.{0}={1};", Table, different_rows.Length)
                        ' A single selected row is sent only if its RowState is not Unchanged; in
                        ' that case TOTAL is logged without an UPDATE entry.
                        If different_rows.Length = 1 Then

                            Dim different_row As UtenteSessioneRow = different_rows(0)
                            If (different_row.RowState) <> DataRowState.Unchanged Then
                                Using da As New UtenteSessioneTableAdapter()
                                    affectedRows = da.Update(different_row)
                                End Using
                                retExec.AppendFormat("UPDATE.{0}={1};", Table, affectedRows)
                            End If
                        Else
                            ' With several rows, the set is re-filtered to Added and
                            ' ModifiedCurrent so Unchanged rows are not passed to the adapter;
                            ' TOTAL still reports the count from before this narrowing.
                            different_rows = cmdhelper.Filter(xds.UtenteSessione, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            If different_rows IsNot Nothing AndAlso different_rows.Length > 0 Then
                                Using da As New UtenteSessioneTableAdapter()
                                    affectedRows = da.Update(different_rows)
                                End Using
                                retExec.AppendFormat("UPDATE.{0}={1};", Table, affectedRows)
                            End If
                        End If
                    End If


                    ' Deleted rows are taken from the whole table, with an empty filter and the
                    ' Deleted state, not limited by the command's key. They are sent in a separate
                    ' adapter call after the inserts and updates.
                    Dim deletingRows As UtenteSessioneRow() = xds.UtenteSessione.Select(String.Empty, String.Empty, DataViewRowState.Deleted)

                    If deletingRows IsNot Nothing AndAlso deletingRows.Length > 0 Then
                        retExec.AppendFormat("TOTAL.{0}={1};", Table, deletingRows.Length)
                        Using da As New UtenteSessioneTableAdapter()
                            affectedRows = da.Update(deletingRows)
                        End Using
                        retExec.AppendFormat("DELETE.{0}={1};", Table, affectedRows)
                    End If

                Catch ex As DBConcurrencyException
                    retExec.Append("!")
                    retExec.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch ex As Exception

                    retExec.Append("!")
                    retExec.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    ' Runs on success and failure alike, so ReturnValue is always set; for example
                    ' "{TOTAL.UtenteSessione=1;!message}" after a failed single-row update.
                    retExec.Append("}")
                    command.ReturnValue = retExec.ToString()
                End Try
            End Using

        End If
        DataObjectHelper.AfterUpdate(Me, ds, command)
        Return ds
    End Function
    Public Function Execute(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements Interfaces.IDataObject(Of System.Data.DataSet).Execute
        If DataObjectHelper.BeforeExecute(Me, ds, command) = True Then
            ' Command names are compared in lower case, so "FillIndex" and "FILLINDEX" both match;
            ' any other name does nothing here, though the Before and After hooks still run.
            Select Case command.Name.ToLowerInvariant

                Case "fillindex"
                    command.ReturnValue = FillIndex(ds, command)

            End Select
        End If
        DataObjectHelper.AfterExecute(Me, ds, command)
        Return ds

    End Function

    ''' <summary>
    ''' Returns the same list instance on every call, so callers add companions by mutating it.
    ''' </summary>
    Public ReadOnly Property Companions As System.Collections.Generic.List(Of Interfaces.IDataObjectCompanion) Implements Interfaces.IDataObject(Of System.Data.DataSet).Companions
        Get
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    Public Property FactoryParent() As DataObjectFactory Implements Interfaces.IDataObject.FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(ByVal value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Also the key used in Update's summary entries; setting it to Nothing or "" makes the next
    ''' read return "UtenteSessione" again.
    ''' </summary>
    Public Property Table As String Implements Interfaces.IDataObject.Table
        Get
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "UtenteSessione"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property


    ''' <summary>
    ''' Builds a DataTable.Select expression from the key type. The list cases match by substring: a
    ''' row passes when its GUID text appears anywhere in the ';'-joined string. For example, "a;b"
    ''' against GUID b becomes "'a;b' LIKE '%b%'", which is true. CONVERT(…,'System.String') is
    ''' DataColumn expression syntax.
    ''' </summary>
    Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of UtenteSessioneRow, UtenteSessioneDataTable), ByVal e As DataObjectCommandHelperFilterCancelEventArgs(Of UtenteSessioneRow, UtenteSessioneDataTable))
        Dim whereClause As String = String.Empty
        Select Case sender.KeyType

            Case enKeyType.Item
                whereClause = String.Format(" GUID = '{0}'", sender.SingleRecord)

            Case enKeyType.Parent
                whereClause = String.Format(" GUIDP_Utente = '{0}'", sender.SingleRecord)

            Case enKeyType.ItemList
                whereClause = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)

            Case enKeyType.ParentList
                whereClause = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_Utente,'System.String') + '%' ", sender.MultipleRecords)

            Case Else
                whereClause = String.Empty

        End Select
        ' None means no row state was requested, so Select uses its default of current rows;
        ' otherwise only rows in e.State are returned.
        If e.State = DataViewRowState.None Then
            e.Rows = e.Table.Select(whereClause, e.Order)
        Else
            e.Rows = e.Table.Select(whereClause, e.Order, e.State)
        End If
    End Sub

    ''' <summary>
    ''' Decodes the key in three ways: a Guid is used as is, a string without ';' is parsed as a
    ''' single GUID (an invalid string throws FormatException), and a string with ';' is kept as a
    ''' list. A missing or empty key leaves both values empty.
    ''' </summary>
    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
        Dim sKey As String = String.Empty
        Dim lKey As Guid = Guid.Empty
        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                lKey = DirectCast(command.KeyValue, Guid)
            Else
                sKey = command.KeyValue.ToString()
                If Not String.IsNullOrEmpty(sKey) Then
                    If Not sKey.Contains(";") Then
                        lKey = New Guid(sKey)
                        sKey = String.Empty
                    End If
                End If
            End If
        End If

        ' Reuses an index dataset already in ReturnValue, so entries such as idx("Utente") and the
        ' replacement GUIDs read below come from earlier calls that filled the same index.
        Dim idx As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If idx Is Nothing Then
            idx = New clIndexDataset()
        End If
        Dim sbCommand As New System.Text.StringBuilder("SELECT GUID, GUIDP_Utente")
        Dim sbFrom As New System.Text.StringBuilder(" FROM UtenteSessione")
        Dim bIsFiltered As Boolean = False
        Dim sFilterKeys As String = Nothing
        ' Chooses the filter: an explicit list filters by GUID, no key filters by parent using the
        ' stored "Utente" list or else the last Utente GUID, and a single key filters by that
        ' GUID. Every branch sets bIsFiltered.
        If Not String.IsNullOrEmpty(sKey) Then
            'caso	1116;1115;1115
            sbFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Keys, ';') ) ")
            sFilterKeys = sKey
            bIsFiltered = True
        ElseIf lKey = Guid.Empty Then
            Dim tmpKey As Object = idx("Utente")
            If Not String.IsNullOrEmpty(tmpKey) Then
                'caso	1116;1115;1115
                sbFrom.Append(" WHERE GUIDP_Utente IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Keys, ';') ) ")
                sFilterKeys = CStr(tmpKey)
            Else
                sbFrom.AppendFormat(" WHERE GUIDP_Utente = '{0}' ", idx.GetLastItemGUID("Utente").ToString())
            End If
            bIsFiltered = True
        Else
            'default
            sbFrom.AppendFormat(" WHERE GUID = '{0}' ", lKey.ToString())
            bIsFiltered = True
        End If
        If sbFrom IsNot Nothing Then
            sbCommand.Append(sbFrom.ToString())
        End If
        ' Progress is reported as 0 before the query and 1 after it, both under the "FillIndex"
        ' name.
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("sessioni utente")), 0)
        Dim sKeys As StringBuilder = Nothing
        Using cn As New SqlClient.SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doUtenteSessione.FillIndex").ConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(sbCommand.ToString(), cn)
                If sFilterKeys IsNot Nothing Then
                    cmd.Parameters.AddWithValue("@Keys", sFilterKeys)
                End If

                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                ' For each source row, a fresh replacement GUID is generated and the parent's
                ' replacement is looked up. An index row links the old and new GUIDs, and the
                ' old-to-new pair is appended so later FindReplaceGUID calls on this index can
                ' resolve it.
                While dr.Read()
                    Dim NewGuid As Guid = DirectCast(dr("GUID"), Guid)
                    Dim newGuidReplace As Guid = Guid.NewGuid()
                    Dim __GuidId_ As Guid = DirectCast(dr("GUIDP_Utente"), Guid)
                    Dim NewGuidReplace_ As Guid = idx.FindReplaceGUID(__GuidId_)
                    idx.AddIndexRow(NewGuid, __GuidId_, newGuidReplace, NewGuidReplace_, "GUIDP_Utente", "UtenteSessione")
                    idx.AppendReplaceGUID(NewGuid, newGuidReplace)
                    ' sKeys stays Nothing when the query returns no rows, and then nothing is
                    ' stored or queued; otherwise it becomes "g1;g2;…" in read order.
                    If sKeys Is Nothing Then
                        sKeys = New StringBuilder(1024)
                    Else
                        sKeys.Append(";")
                    End If
                    sKeys.Append(NewGuid.ToString())
                End While
                dr.Close()
            End Using
            cn.Close()
        End Using
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("sessioni utente")), 1)
        If sKeys IsNot Nothing Then
            Dim keyList As String = sKeys.ToString()
            ' Stores the key list under "UtenteSessione", in the same ';'-joined form that was
            ' read from the "Utente" entry.
            idx("UtenteSessione") = keyList
            If bIsFiltered Then
                ' Queues three deletes for the collected keys: this table by GUID with no explicit
                ' order, relRTFAllegato by GUIDP_RTFField at Integer.MaxValue - 1, and Statistiche
                ' by GUID at Integer.MaxValue. Here the key list is written into the SQL text
                ' instead of being passed as a parameter.
                Dim sDeleteString As String = String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "UtenteSessione", "GUID", keyList, ";")
                idx.AppendDeleteCommand(sDeleteString, BaseApp.GetString("sessioni utente"))
                sDeleteString = String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", keyList, ";")
                idx.AppendDeleteCommand(Integer.MaxValue - 1, sDeleteString, String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("sessioni utente")))
                sDeleteString = String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", keyList, ";")
                idx.AppendDeleteCommand(Integer.MaxValue, sDeleteString, String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("sessioni utente")))
            End If
        End If
        Return idx
    End Function

End Class

''' <summary>
''' Writes one debug log line for each Fill, Update and Execute event. Each delegate getter returns
''' Nothing when the command is Nothing or the logger's minimal severity is above DBGDebug, so no
''' handler is supplied in those cases.
''' </summary>
<DataObjectCompanionAttribute("")>
Public Class Tracer
    Implements IDataObjectCompanion

    Private sMaskArea As String
    Private sMaskCommand As String = "command.{0} - {1}"

    Public ReadOnly Property BeforeFillDelegate(ByVal command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeFillDelegate
        Get
            If command IsNot Nothing AndAlso BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug Then
                Return AddressOf BeforeFill
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BeforeUpdateDelegate(ByVal command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeUpdateDelegate
        Get
            If command IsNot Nothing AndAlso BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug Then
                Return AddressOf BeforeUpdate
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BeforeExecuteDelegate(ByVal command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeExecuteDelegate
        Get
            If command IsNot Nothing AndAlso BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug Then
                Return AddressOf BeforeExecute
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterFillDelegate(ByVal command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterFillDelegate
        Get
            If command IsNot Nothing AndAlso BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug Then
                Return AddressOf AfterFill
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterUpdateDelegate(ByVal command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterUpdateDelegate
        Get
            If command IsNot Nothing AndAlso BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug Then
                Return AddressOf AfterUpdate
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterExecuteDelegate(ByVal command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterExecuteDelegate
        Get
            If command IsNot Nothing AndAlso BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug Then
                Return AddressOf AfterExecute
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gives the same order value, 0, for every delegate name.
    ''' </summary>
    Public ReadOnly Property Order(ByVal sDelegateName As String) As Byte Implements Interfaces.IDataObjectCompanion.Order
        Get
            Return 0
        End Get
    End Property

    Public Sub AfterFill(sender As Interfaces.IDataObject, e As Events.DataObjectEventArgs)
        proLog(NameOf(AfterFill), sender, e.Source, e.Command)
    End Sub

    Public Sub AfterUpdate(sender As Interfaces.IDataObject, e As Events.DataObjectEventArgs)
        proLog(NameOf(AfterUpdate), sender, e.Source, e.Command)
    End Sub

    Public Sub BeforeFill(sender As Interfaces.IDataObject, e As Events.DataObjectEventArgs)
        proLog(NameOf(BeforeFill), sender, e.Source, e.Command)
    End Sub

    Public Sub BeforeUpdate(sender As Interfaces.IDataObject, e As Events.DataObjectEventArgs)
        proLog(NameOf(BeforeUpdate), sender, e.Source, e.Command)
    End Sub

    Public Sub AfterExecute(sender As Interfaces.IDataObject, e As Events.DataObjectEventArgs)
        proLog(NameOf(AfterExecute), sender, e.Source, e.Command)
    End Sub

    Public Sub BeforeExecute(sender As Interfaces.IDataObject, e As Events.DataObjectEventArgs)
        proLog(NameOf(BeforeExecute), sender, e.Source, e.Command)
    End Sub


    ''' <summary>
    ''' Checks the severity again when the event fires and writes "command.&lt;method&gt; -
    ''' &lt;command text&gt;" under the data object's type name. Any exception, including one from a
    ''' Nothing obj or command, is swallowed and reported as False, so logging cannot abort the data
    ''' operation.
    ''' </summary>
    Protected Overridable Function proLog(ByVal sMethod As String, ByVal obj As Interfaces.IDataObject, ByVal ds As DataSet, ByVal command As DataObjectCommand) As Boolean
        Dim bRet As Boolean = False
        Try
            If BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug Then
                bRet = BaseApp.Current.GlobalLogger.AppendFormatLine(obj.GetType().Name, enGlobalLoggerSeverity.DBGDebug, sMaskCommand, sMethod, command.ToString())
            End If
        Catch ex As Exception
            bRet = False
        End Try
        Return bRet
    End Function

End Class
