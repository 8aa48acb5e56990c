' Two companions hook into the data object command pipeline. The first runs a two-phase delete.
' Its BeforeExecute widens the command's child tables along foreign keys and runs a FillIndex copy
' of the command, storing the resulting index dataset in Parent.ReturnValue. Its AfterExecute
' reads the delete commands from that index and runs them in Order inside one transaction. The
' second keeps the FascicoloTecnico table in step for doDocFTVR and doDocFTLM: it loads linked
' rows after a fill, writes new and changed rows before an update, and writes deleted rows after
' it. Errors travel back through LastException.
Imports System.Data.Common
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

''' <summary>
''' Each attribute names one data object type by its full name, and this companion's handlers join
''' those types' commands; doDocFTVR also appears on the second class, so both companions serve it.
''' </summary>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doAzienda")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doSocieta")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doMacchina")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doProgetto")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doNorma")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doRequisito")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doFascicoloTecnico")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTEsterno")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTAS")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTASScheda")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTASSchedaVR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRScheda")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRSchedaAR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRSchedaARCampo")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTDC")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTDCDato")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTDF")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTMC")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTMCDato")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doPericolo")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doCartello")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtente")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtenteAutorizzazione")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtenteConfigurazione")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtenteSessione")>
Public Class comDeletePerformanceCompanion
    Implements IDataObjectCompanion

#Region "Properties"
    ''' <summary>
    ''' BeforeFill Delegate
    ''' </summary>
    Public ReadOnly Property BeforeFillDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.BeforeFillDelegate
        Get
            ' Only the execute phase is hooked here; the fill and update properties return
            ' Nothing, so this companion adds no handler for those phases.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' BeforeUpdate Delegate
    ''' </summary>
    Public ReadOnly Property BeforeUpdateDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.BeforeUpdateDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' BeforeExecute Delegate
    ''' </summary>
    Public ReadOnly Property BeforeExecuteDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.BeforeExecuteDelegate
        Get
            ' The handler is handed out only for a live, non-canceled command; BeforeExecute then
            ' checks on its own whether the command is a performance delete.
            Return If(command IsNot Nothing AndAlso Not command.Canceled, New DataObjectEventHandler(Of DataObjectEventArgs)(AddressOf BeforeExecute), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' AfterFill Delegate
    ''' </summary>
    Public ReadOnly Property AfterFillDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.AfterFillDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' AfterUpdate Delegate
    ''' </summary>
    Public ReadOnly Property AfterUpdateDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.AfterUpdateDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' AfterExecute Delegate
    ''' </summary>
    Public ReadOnly Property AfterExecuteDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.AfterExecuteDelegate
        Get
            ' AfterExecute depends on BeforeExecute having already stored the index dataset in
            ' Parent.ReturnValue for the same command.
            Return If(command IsNot Nothing AndAlso Not command.Canceled, New DataObjectEventHandler(Of DataObjectEventArgs)(AddressOf AfterExecute), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Gets the Order property
    ''' </summary>
    ''' <returns>The order level in the delegates invocation list</returns>
    ''' <remarks>The first value is 2 to avoid problem with the CommandAllowedEmpty property of BaseCommand class; it is done this way because do a less intrusive approach</remarks>
    Public ReadOnly Property Order(ByVal sDelegateName As String) As Byte Implements Library.Interfaces.IDataObjectCompanion.Order
        Get
            ' The check ignores case, so "BeforeExecute" becomes "beforeexecute" and gets 2, while
            ' "AfterExecute" gets 253; a Nothing name throws on ToLowerInvariant.
            Return If(sDelegateName.ToLowerInvariant.StartsWith("before"), 2, 253)
        End Get
    End Property

#End Region

#Region "DelegateMethods"
    ''' <summary>
    ''' Second delete phase: it runs the SQL held in the index dataset's DeleteCommandsTable and
    ''' reports progress through the global logger.
    ''' </summary>
    Public Sub AfterExecute(ByVal sender As Jallavik.DataObjects.Library.Interfaces.IDataObject, ByVal e As Jallavik.DataObjects.Library.Events.DataObjectEventArgs)
        If DataObjectCommandHelper.IsPerformanceDelete(e.Command) AndAlso Not e.Command.Canceled Then
            Try
                Using hlpDO As New DataObjectCommandHelper(e.Command)
                    ' If the fill phase failed, BeforeExecute set ReturnValue to Nothing, so this
                    ' test fails and nothing is deleted.
                    If hlpDO.Parent.ReturnValue IsNot Nothing AndAlso TypeOf hlpDO.Parent.ReturnValue Is clIndexDataset Then
                        Dim dtCommands As DataTable = DirectCast(hlpDO.Parent.ReturnValue, clIndexDataset).DeleteCommandsTable
                        ' An empty filter selects every row, and the sort runs the commands by
                        ' ascending Order. For example, rows with Order 3, 1, 2 run as 1, 2, 3.
                        Dim drCommands() As DataRow = dtCommands.Select(String.Empty, " Order ASC ")
                        Dim sCommand As String
                        Dim sTableName As String
                        Dim iDeleted As Integer = 0
                        Dim iRows As Integer

                        ' When there are no commands, no connection is opened and the progress bar
                        ' is never started.
                        If drCommands IsNot Nothing AndAlso drCommands.Length > 0 Then
                            BaseApp.Current.GlobalLogger.LogLastProgressBar("Delete", String.Format(Constants.DELETINGCOMMAND_MASK, "record"), 0, dtCommands.Rows.Count)
                            Dim factory As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)
                            ' A new connection is built for the configured database type, using
                            ' the connection string of the connection named after the parent
                            ' command.
                            Using connection As DbConnection = factory.Activate(Of DbConnection)(New Object() {BaseApp.Current.ConnectionMan.MyConnection(hlpDO.Parent.Name).ConnectionString})
                                connection.Open()

                                ' One transaction covers every command, so a failure or a cancel
                                ' undoes all deletions together.
                                Dim transaction As DbTransaction = connection.BeginTransaction

                                Try
                                    For Each drCommand As DataRow In drCommands
                                        sCommand = drCommand("Command").ToString
                                        ' When Name is null, the progress text falls back to
                                        ' "record".
                                        sTableName = If(drCommand.IsNull("Name"), "record", drCommand("Name").ToString)
                                        BaseApp.Current.GlobalLogger.LogLastProgressBar("Delete", String.Format(Constants.DELETINGCOMMAND_MASK, sTableName), 0)
                                        ' Cancellation is checked on each row. Once Parent is
                                        ' canceled, the remaining rows only log progress, and the
                                        ' transaction is rolled back below.
                                        If Not hlpDO.Parent.Canceled Then
                                            Using cmd As DbCommand = factory.Activate(Of DbCommand)(New Object() {sCommand, connection})
                                                If transaction IsNot Nothing Then
                                                    cmd.Transaction = transaction
                                                End If
                                                BaseApp.Current.GlobalLogger.Append("Delete", enGlobalLoggerSeverity.Info, cmd)
                                                iRows = cmd.ExecuteNonQuery
                                                BaseApp.Current.GlobalLogger.AppendFormatLine("Delete", enGlobalLoggerSeverity.Info, "ExecuteNonQuery returned {0}", iRows)
                                                BaseApp.Current.GlobalLogger.LogLastProgressBar("Delete", BaseApp.GetStringFormat(Constants.DELETEDCOMMAND_MASK, iRows, sTableName), 1)
                                                ' Only positive counts are summed, so a driver that
                                                ' reports -1 does not lower the total; returns of 3,
                                                ' -1 and 5 give iDeleted = 8.
                                                If iRows > 0 Then
                                                    iDeleted += iRows
                                                End If
                                            End Using
                                        End If
                                    Next
                                    If transaction IsNot Nothing Then
                                        ' A cancel during the loop still rolls back commands that
                                        ' have already run, which is why the total is reported as
                                        ' 0.
                                        If Not hlpDO.Parent.Canceled Then
                                            transaction.Commit()
                                            BaseApp.Current.GlobalLogger.LogLastProgressBar("Delete", BaseApp.GetStringFormat("Eliminati complessivamente {0} elementi", iDeleted))
                                        Else
                                            transaction.Rollback()
                                            BaseApp.Current.GlobalLogger.LogLastProgressBar("Delete", BaseApp.GetStringFormat("Eliminati complessivamente {0} elementi", 0))
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' The error is logged and the transaction rolled back. A
                                    ' failure of the rollback itself is only logged. The original
                                    ' exception is stored on Parent rather than rethrown.
                                    BaseApp.Current.GlobalLogger.Append("Delete", ex)
                                    Try
                                        If transaction IsNot Nothing Then
                                            transaction.Rollback()
                                        End If
                                    Catch ex2 As Exception
                                        BaseApp.Current.GlobalLogger.Append("Delete", ex2)
                                    End Try
                                    hlpDO.Parent.LastException = ex
                                Finally
                                    ' The connection is closed explicitly even though the Using
                                    ' block also disposes it.
                                    If connection.State = ConnectionState.Open Then
                                        connection.Close()
                                    End If
                                End Try
                            End Using
                        End If
                    End If
                End Using
            Catch ex As Exception
                ' This outer catch handles failures outside the transaction, such as building or
                ' opening the connection, and stores them on the event's command.
                BaseApp.Current.GlobalLogger.Append("Delete", ex)
                e.Command.LastException = ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles the BeforeExecute Event
    ''' </summary>
    ''' <param name="sender">The object that fired the Event (the DataObject)</param>
    ''' <param name="e">The EventArgs for this Event</param>
    Public Sub BeforeExecute(ByVal sender As IDataObject, ByVal e As DataObjectEventArgs)
        ' First delete phase: it gathers every table to be cleared and builds the index dataset
        ' that AfterExecute consumes.
        If DataObjectCommandHelper.IsPerformanceDelete(e.Command) AndAlso Not e.Command.Canceled Then
            Try
                Using hlpDO As New DataObjectCommandHelper(e.Command)
                    Dim iTables As Integer = 0
                    ' The first child table is the main table; an empty ChildTables list throws
                    ' here, and the outer catch stores that exception on the command.
                    Dim sTableName As String = hlpDO.Parent.ChildTables(0)
                    'Aggiungiamo DataTable delle chiavi esterne (ad esclusione della tabella principale e tabella delle statistiche)
                    If sTableName <> "Statistiche" AndAlso e.Source.Tables.Contains(sTableName) Then
                        ' The FK_Societa_Utente relation is not followed when child tables are
                        ' gathered through foreign keys.
                        Dim foreignKeyExclude As New List(Of String) From {"FK_Societa_Utente"}
                        iTables = hlpDO.AddChildTables(e.Source.Tables.Item(sTableName), e.Source, foreignKeyExclude)
                        ' When expansion pulled in docFTVR from another main table, norPericolo is
                        ' appended once; the Contains check prevents a duplicate entry.
                        If sTableName <> "docFTVR" Then
                            If hlpDO.Parent.ChildTables.Contains("docFTVR") AndAlso Not hlpDO.Parent.ChildTables.Contains("norPericolo") Then
                                hlpDO.Parent.ChildTables.Add("norPericolo")
                                iTables += 1
                            End If
                        End If
                    End If
                    ' The progress bar is sized by the child table count after expansion.
                    BaseApp.Current.GlobalLogger.LogLastProgressBar("Delete", BaseApp.GetString("Preparazione all'eliminazione..."), 0, hlpDO.Parent.ChildTables.Count)
                    Dim factory As DataObjectFactory = sender.FactoryParent
                    ' With no factory, or once the command is canceled, ReturnValue is left as it
                    ' was.
                    If factory IsNot Nothing AndAlso Not hlpDO.Parent.Canceled Then
                        ' The fill uses a copy named FillIndex that keeps the parent's key type.
                        Dim filCommand As DataObjectCommand = hlpDO.Parent.GetCopy("FillIndex")
                        filCommand.KeyType = hlpDO.Parent.KeyType
                        ' A nested progress bar is pushed for the fill and popped right after it,
                        ' so the outer bar resumes.
                        Dim progressGuid As Guid = BaseApp.Current.GlobalLogger.PushProgressBar("Delete", filCommand.ChildTables.Count, String.Format(Constants.FILLINDEX_MASK, String.Empty))
                        ' A DataSet data object for the main table runs the FillIndex copy against
                        ' the same source, and its ReturnValue becomes the index.
                        factory.Create(Of DataSet)(sTableName, False, False).Execute(e.Source, filCommand)
                        BaseApp.Current.GlobalLogger.PopProgressBar(progressGuid)
                        ' On failure, ReturnValue is cleared, so AfterExecute deletes nothing, and
                        ' the fill's exception is moved onto the parent command.
                        If filCommand.LastException Is Nothing Then
                            hlpDO.Parent.ReturnValue = filCommand.ReturnValue
                        Else
                            hlpDO.Parent.LastException = filCommand.LastException
                            hlpDO.Parent.ReturnValue = Nothing
                        End If
                    End If
                End Using
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("Delete", ex)
                e.Command.LastException = ex
            End Try
        End If
    End Sub
#End Region

End Class

''' <summary>
''' FascicoloTecnico companion for doDocFTVR and doDocFTLM, hooked into fill and update but not
''' execute.
''' </summary>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTLM")>
Public Class comDocFTDataObjectCompanion
    Implements IDataObjectCompanion

#Region "Properties"
    ''' <summary>
    ''' Gets the BeforeFill Delegate
    ''' </summary>
    Public ReadOnly Property BeforeFillDelegate(ByVal command As Library.DataObjectCommand) As Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.BeforeFillDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' BeforeUpdate Delegate
    ''' </summary>
    Public ReadOnly Property BeforeUpdateDelegate(ByVal command As Library.DataObjectCommand) As Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.BeforeUpdateDelegate
        Get
            ' Before-update writes FascicoloTecnico rows that were added or modified.
            Return If(command IsNot Nothing AndAlso Not command.Canceled, New Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs)(AddressOf BeforeUpdate), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' BeforeExecute Delegate
    ''' </summary>
    Public ReadOnly Property BeforeExecuteDelegate(ByVal command As Library.DataObjectCommand) As Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.BeforeExecuteDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' AfterFill Delegate
    ''' </summary>
    Public ReadOnly Property AfterFillDelegate(ByVal command As Library.DataObjectCommand) As Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.AfterFillDelegate
        Get
            ' After-fill loads the FascicoloTecnico rows linked to the rows just filled.
            Return If(command IsNot Nothing AndAlso Not command.Canceled, New Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs)(AddressOf AfterFill), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' AfterUpdate Delegate
    ''' </summary>
    Public ReadOnly Property AfterUpdateDelegate(ByVal command As Library.DataObjectCommand) As Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.AfterUpdateDelegate
        Get
            ' After-update writes FascicoloTecnico rows that were deleted.
            Return If(command IsNot Nothing AndAlso Not command.Canceled, New Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs)(AddressOf AfterUpdate), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' AfterExecute Delegate
    ''' </summary>
    Public ReadOnly Property AfterExecuteDelegate(ByVal command As Library.DataObjectCommand) As Library.Events.DataObjectEventHandler(Of Library.Events.DataObjectEventArgs) Implements Library.Interfaces.IDataObjectCompanion.AfterExecuteDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the Order property
    ''' </summary>
    ''' <returns>The order level in the delegates invocation list</returns>
    ''' <remarks>The first value is 2 to avoid problem with the CommandAllowedEmpty property of BaseCommand class; it is done this way because do a less intrusive approach</remarks>
    Public ReadOnly Property Order(ByVal sDelegateName As String) As Byte Implements Library.Interfaces.IDataObjectCompanion.Order
        Get
            ' Same ordering as the delete companion: before-handlers at 2, all others at 253.
            Return If(sDelegateName.ToLowerInvariant.StartsWith("before"), 2, 253)
        End Get
    End Property

#End Region

#Region "Loggin method"

    ''' <summary>
    ''' The method name is padded to 13 characters, left-aligned. For example, AfterFill (9
    ''' characters) gets 4 trailing spaces before " - ".
    ''' </summary>
    Private sMask As String = "comDocFTDataObjectCompanion.{0,-13} - {1}"

    ''' <summary>
    ''' Writes only when the logger's minimal severity admits DBGDebug. It returns the logger's
    ''' result, or False when filtered out or when logging throws, including when obj is Nothing.
    ''' </summary>
    Protected Overridable Function proLog(ByVal sMethod As String, ByVal obj As IDataObject, ByVal sText As String) As Boolean
        proLog = False
        Try
            If Framework.App.BaseApp.Current.GlobalLogger.MinimalSeverity <= Log.enGlobalLoggerSeverity.DBGDebug Then
                Return Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine(obj.GetType.Name, Log.enGlobalLoggerSeverity.DBGDebug, sMask, sMethod, sText)
            End If
        Catch excp As Exception
            Return False
        End Try
    End Function
#End Region

#Region "DelegateMethods"

    Public Sub AfterFill(ByVal sender As IDataObject, ByVal e As DataObjectEventArgs)

        Try
            ' Runs only when the command's child tables include FascicoloTecnico.
            If e.Command.ChildTables.Contains("FascicoloTecnico") Then
                ' TryCast yields Nothing for a source that is not a cemfuDataSet; the next access
                ' then throws, and the catch only logs it.
                Dim ds = TryCast(e.Source, cemfuDataSet)
                Dim whereFascicolo As StringBuilder = Nothing
                Dim iRows As Integer = 0

                For Each sTable As String In e.Command.ChildTables
                    ' FascicoloTecnico itself is skipped; only the other child tables found in the
                    ' dataset are scanned.
                    If sTable <> "FascicoloTecnico" AndAlso ds.Tables.Contains(sTable) Then
                        Dim dt As DataTable = ds.Tables.Item(sTable)
                        Dim keyRelation As String = String.Format("FK_{0}_FascicoloTecnico", sTable)
                        ' A table qualifies only if it has a relation named
                        ' FK_<table>_FascicoloTecnico, at least one row, and a GUID column; for
                        ' docFTVR the name checked is FK_docFTVR_FascicoloTecnico.
                        If dt.ParentRelations.Contains(keyRelation) AndAlso dt.Rows.Count > 0 AndAlso dt.Columns.Contains("GUID") Then
                            For Each dr As DataRow In dt.Rows
                                ' The value is read from the row's own GUID column; a DBNull value
                                ' fails the cast, and the whole load is abandoned into the catch.
                                Dim guidFascicolo As Guid = dr("GUID")
                                iRows += 1
                                ' GUIDs from all qualifying tables are joined with ";", so g1 and
                                ' g2 give "g1;g2". Duplicates are kept, and iRows counts every
                                ' row.
                                If whereFascicolo Is Nothing Then
                                    whereFascicolo = New StringBuilder(guidFascicolo.ToString)
                                Else
                                    whereFascicolo.Append(";")
                                    whereFascicolo.Append(guidFascicolo.ToString)
                                End If
                            Next
                        End If
                    End If
                Next

                ' If no GUID was collected, no adapter is created and nothing is loaded.
                If whereFascicolo IsNot Nothing Then
                    ' This local sMask shadows the field. Only the message text uses it, so iFill
                    ' 2 and iRows 3 give "Loaded 2 FascicoloTecnico record of 3 row(s)".
                    Dim sMask As String = "Loaded {0} FascicoloTecnico record of {1} row(s)"
                    Dim iFill As Integer = 0
                    Using taFascicoloTecnico As cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter = New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                        ' NOTE: If you invoke GetByItemList() you should set the ClearBeforeFill to false else it will delete the filtered records
                        If e.Command.LoadParameters("FascicoloTecnico") Is Nothing Then
                            taFascicoloTecnico.ClearBeforeFill = False
                        Else
                            taFascicoloTecnico.ClearBeforeFill = e.Command.LoadParameters("FascicoloTecnico").ClearBeforeFill
                            taFascicoloTecnico.GetAdapter().FillLoadOption = e.Command.LoadParameters("FascicoloTecnico").FillLoadOption
                        End If
                        ' The GUID list and its ";" separator go to the adapter, which returns the
                        ' number of rows loaded.
                        iFill = taFascicoloTecnico.FillByItemList(ds.FascicoloTecnico, whereFascicolo.ToString, ";")
                        proLog("AfterFill", sender, String.Format(sMask, iFill, iRows))
                    End Using

                End If

            End If
        Catch ex As Exception
            ' Fill errors are only logged; unlike the update handlers, this catch leaves the
            ' command's LastException unset.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    ''' <summary>
    ''' AfterFill treats FascicoloTecnico as the parent side of the FK relations. Inserting and
    ''' changing its rows before the main update lets child rows refer to existing parents.
    ''' </summary>
    Public Sub BeforeUpdate(ByVal sender As IDataObject, ByVal e As DataObjectEventArgs)
        Try
            If e.Command.ChildTables.Contains("FascicoloTecnico") Then
                Dim ds = TryCast(e.Source, cemfuDataSet)
                Using taFascicoloTecnico As cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter = New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    Dim iUpdate As Integer = -1
                    ' The row state filter picks added rows plus the current version of modified
                    ' rows; deleted rows wait for AfterUpdate.
                    iUpdate = taFascicoloTecnico.Update(ds.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    proLog("BeforeUpdate", sender, String.Format("UPDATE FascicoloTecnico record returned {0}", iUpdate))
                End Using
            End If
        Catch ex As Exception
            ' Exceptions are logged and stored on the command, so a failed FascicoloTecnico
            ' write marks the command as failed.
            BaseApp.Current.GlobalLogger.Append(ex)
            e.Command.LastException = ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletions run after the main update, so child rows are gone before the FascicoloTecnico rows
    ''' they reference are removed.
    ''' </summary>
    Public Sub AfterUpdate(ByVal sender As IDataObject, ByVal e As DataObjectEventArgs)
        Try
            If e.Command.ChildTables.Contains("FascicoloTecnico") Then
                Dim ds = TryCast(e.Source, cemfuDataSet)
                Using taFascicoloTecnico As cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter = New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    Dim iUpdate As Integer = -1
                    ' Only rows marked Deleted are sent, so this call issues deletes alone.
                    iUpdate = taFascicoloTecnico.Update(ds.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    proLog("AfterUpdate", sender, String.Format("DELETE FascicoloTecnico record returned {0}", iUpdate))
                End Using
            End If
        Catch ex As Exception
            ' Exceptions are logged and stored on the command.
            BaseApp.Current.GlobalLogger.Append(ex)
            e.Command.LastException = ex
        End Try
    End Sub
#End Region

End Class
