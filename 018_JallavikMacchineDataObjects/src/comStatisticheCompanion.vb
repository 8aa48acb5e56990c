' Keeps one Statistiche row per tracked data row, sharing that row's GUID, with creation and
' change timestamps, change, import and export counters, the creating and modifying user and the
' source table name. BeforeUpdate creates missing Statistiche rows for added or changed child rows
' and inserts them at once, refreshes existing ones, and marks those of deleted children for
' deletion. AfterUpdate then writes the modified and deleted Statistiche rows. AfterFill loads the
' Statistiche rows missing for the filled child rows and, for export commands, bumps and stores
' their export counter. Writes go through two lazily built adapters whose SQL adds counter deltas
' to the stored values, each call in its own connection and transaction.
Imports System.Text
Imports System.Data.Common
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.Core.Log

''' <summary>
''' Each attribute binds this companion to one data object type by full name. A type listed here is
''' acted on only when its dataset table has a GUID column and a relation named
''' FK_&lt;table&gt;_Statistiche.
''' </summary>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doAzienda")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doSocieta")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doMacchina")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doProgetto")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doNorma")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doRequisito")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doFascicoloTecnico")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doFraBLOB")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTEsterno")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTAS")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTASScheda")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTASSchedaVR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTDC")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTDCDato")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTDF")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTMC")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTMCDato")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRScheda")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRSchedaAR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRSchedaARCampo")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doPericolo")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doCartello")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtente")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtenteAutorizzazione")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtenteConfigurazione")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtenteSessione")>
Public Class comStatisticheCompanion
  Implements Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion

#Region "Private constants"

  ''' <summary>
  ''' {0,-13} left-aligns the method name in 13 characters so log lines line up: 'AfterFill' (9
  ''' characters) gets four trailing spaces before the ' - ' separator.
  ''' </summary>
  Private Const MASK_LOG As String = "comStatisticheCompanion.{0,-13} - {1}"

#End Region

#Region "Private fields"

  ''' <summary>
  ''' Set once in the constructor and cut to at most 254 characters. It is stamped into
  ''' UtenteCreazioneCI and UtenteModificaCI of the Statistiche rows this instance creates or
  ''' changes, so one instance keeps stamping the user it was built for.
  ''' </summary>
  Private sUserCI As String
  ''' <summary>
  ''' Replacement UPDATE text that overwrites all columns and then selects the row back. It is set
  ''' in the constructor and applied only by BeforeUpdateLegacy to the table adapter's
  ''' UpdateCommand.
  ''' </summary>
  Private sAlternativeUpdateCommand As String

#End Region

#Region "Methods"

  ''' <summary>
  ''' Returns Nothing for every command, so this companion contributes no handler before a fill.
  ''' </summary>
  Public ReadOnly Property BeforeFillDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeFillDelegate
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Hands out BeforeUpdate unless the command is Nothing or already canceled. In those cases it
  ''' returns Nothing and no Statistiche rows are prepared.
  ''' </summary>
  Public ReadOnly Property BeforeUpdateDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeUpdateDelegate
    Get
      If Not (command Is Nothing) AndAlso Not command.Canceled Then
        Return New DataObjectEventHandler(Of DataObjectEventArgs)(AddressOf BeforeUpdate)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing for every command; no handler runs before an execute.
  ''' </summary>
  Public ReadOnly Property BeforeExecuteDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeExecuteDelegate
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Hands out AfterFill only for a non-canceled, non-Nothing command.
  ''' </summary>
  Public ReadOnly Property AfterFillDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterFillDelegate
    Get
      If Not (command Is Nothing) AndAlso Not command.Canceled Then
        Return New DataObjectEventHandler(Of DataObjectEventArgs)(AddressOf AfterFill)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Hands out AfterUpdate only for a non-canceled, non-Nothing command. The Statistiche rows that
  ''' BeforeUpdate modified or marked deleted reach the database only through it.
  ''' </summary>
  Public ReadOnly Property AfterUpdateDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterUpdateDelegate
    Get
      If Not (command Is Nothing) AndAlso Not command.Canceled Then
        Return New DataObjectEventHandler(Of DataObjectEventArgs)(AddressOf AfterUpdate)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing for every command; no handler runs after an execute.
  ''' </summary>
  Public ReadOnly Property AfterExecuteDelegate(ByVal command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterExecuteDelegate
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Ranks a handler by its delegate name. A name beginning with 'before', compared
  ''' case-insensitively, gets 1 and every other name gets 254, which puts before-handlers at the
  ''' low end of the Byte range and after-handlers near the top. A Nothing name makes
  ''' ToLowerInvariant throw.
  ''' </summary>
  Public ReadOnly Property [Order](ByVal sDelegateName As String) As Byte Implements IDataObjectCompanion.Order
    Get
      If sDelegateName.ToLowerInvariant().StartsWith("before") Then
        Return 1
      Else
        Return 254
      End If
    End Get
  End Property

#End Region

#Region "Public members"

  ''' <summary>
  ''' Loads the Statistiche rows that are absent for the rows just filled, one child table at a
  ''' time. For an export command it also increments their export counter and writes it back through
  ''' ExportDataAdapter.
  ''' </summary>
  Public Sub AfterFill(sender As IDataObject, e As DataObjectEventArgs)
    Try
      ' Acts only when the command lists Statistiche among its child tables; otherwise the dataset
      ' is left untouched.
      If e.Command.ChildTables.Contains("Statistiche") Then
        ' One table adapter serves all child tables of this fill and is disposed when the loop
        ' ends.
        Using oAdpFoundRows = New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter()
          If e.Command.LoadParameters("Statistiche") Is Nothing Then
            ' Without load parameters the fill appends, keeping the Statistiche rows already in
            ' the dataset.
            oAdpFoundRows.ClearBeforeFill = False
          Else
            ' Caller-supplied options govern the first fill. After any fill that returns rows,
            ' ClearBeforeFill is forced off further down.
            oAdpFoundRows.ClearBeforeFill = e.Command.LoadParameters("Statistiche").ClearBeforeFill
            oAdpFoundRows.GetAdapter().FillLoadOption = e.Command.LoadParameters("Statistiche").FillLoadOption
          End If

          Const MASK_LOG_FILLED As String = "Loaded {0} Statistiche record of {1} row(s)"
          ' {2} is the count returned by the export write, which is Integer.MinValue when that
          ' write failed.
          Const MASK_LOG_EXPORTED As String = "Loaded {0} Statistiche record of {1} row(s), updated {2} for export"

          ' Implicit conversion: a Source that is not a cemfuDataSet throws here and lands in the
          ' Catch below, so nothing is loaded.
          Dim dsBreaksData As Datasets.cemfuDataSet = e.Source
          ' Decided once from the parent command. Only then do loaded rows count as exported.
          Dim bIsExportInterface As Boolean = DataObjectCommandHelper.IsExportInterface(e.Command.ParentCommand)
          ' Outer progress bar with one step per child table name. The Statistiche name and tables
          ' absent from the dataset also advance it by one.
          Dim guidT_Fill_Stats As Guid = Framework.App.BaseApp.Current.GlobalLogger.PushProgressBar("Fill", e.Command.ChildTables.Count)
          For Each sTableName As String In e.Command.ChildTables
            ' - **************************************************************************************************************************************************************************************************
            Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidT_Fill_Stats, String.Format(Constants.FILLSTATSCOMMAND_MASK, sTableName))
            ' - **************************************************************************************************************************************************************************************************

            If sTableName <> "Statistiche" AndAlso dsBreaksData.Tables.Contains(sTableName) Then
              ' A child table of the command that is present in the dataset and is not Statistiche
              ' itself.
              Dim dtChild As DataTable = dsBreaksData.Tables(sTableName)

              ' Relation name by convention: for a child table named X it is FK_X_Statistiche.
              ' Tables without it, without a GUID column or without rows are skipped by the next
              ' test.
              Dim currRelation As Object = String.Format("FK_{0}_Statistiche", sTableName)
              If dtChild.ParentRelations.Contains(currRelation) AndAlso dtChild.Rows.Count > 0 AndAlso dtChild.Columns.Contains("GUID") Then

                '' - Identify the table break info that are missing from the currently loaded data --- (start)
                Dim guidT_Fill_Named As Guid = Framework.App.BaseApp.Current.GlobalLogger.PushProgressBar("Fill", dtChild.Rows.Count, String.Format(Constants.FILLCOMMAND_MASK, "Statistiche"))

                ' Semicolon-separated GUIDs of child rows whose Statistiche parent is absent. It
                ' stays Nothing when every child already has its parent, which skips the database
                ' round trip.
                Dim sbSelectionFutureItemLoad As StringBuilder = Nothing
                ' Counts the missing parents; it is logged as the second figure.
                Dim nTableMissedRows As Integer = 0

                For Each dr As DataRow In dtChild.Rows
                  ' A child's own GUID is also the key of its Statistiche row, so this is the
                  ' value that must be loaded.
                  Dim currentTableBreakGUID As Guid = CType(dr("GUID"), Guid)
                  ' GetParentRow follows the FK relation. Nothing means the matching Statistiche
                  ' row is not in the dataset yet.
                  Dim dtCurrentBreakParent As Datasets.cemfuDataSet.StatisticheRow = dr.GetParentRow(currRelation)
                  If dtCurrentBreakParent Is Nothing Then
                    nTableMissedRows += 1
                    If sbSelectionFutureItemLoad Is Nothing Then
                      ' Example: missing children A, B and C give the list 'A;B;C' and a count of
                      ' 3.
                      sbSelectionFutureItemLoad = New StringBuilder(currentTableBreakGUID.ToString())
                    Else
                      sbSelectionFutureItemLoad.Append(";")
                      sbSelectionFutureItemLoad.Append(currentTableBreakGUID.ToString())
                    End If
                  End If

                  ' - **************************************************************************************************************************************************************************************************
                  Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidT_Fill_Named, String.Format(Constants.FILLCOMMAND_MASK, "Statistiche"), 1)
                  ' - **************************************************************************************************************************************************************************************************

                Next
                '' - Identify the table break info that are missing from the currently loaded data --- (end)

                If Not (sbSelectionFutureItemLoad Is Nothing) Then
                  '' - Fill in only the table break info that are currently missing on the global breaks dataset --- (start)
                  Dim sSelectionFutureItemLoad As String = sbSelectionFutureItemLoad.ToString()
                  ' Number of Statistiche rows the adapter reports as filled for this table's
                  ' list.
                  Dim nTableBreaksExternalFillRows As Integer = 0

                  ' Fills into the dataset's own Statistiche table, splitting the list on ';'. The
                  ' result is logged as the number of records loaded for nTableMissedRows missing
                  ' parents.
                  nTableBreaksExternalFillRows = oAdpFoundRows.FillByItemList(dsBreaksData.Statistiche, sSelectionFutureItemLoad, ";")
                  ' When nothing was loaded there is nothing to log or export, and ClearBeforeFill
                  ' keeps its incoming value for the next child table.
                  If nTableBreaksExternalFillRows > 0 Then

                    ' Later child tables fill into the same Statistiche table, so clearing it on
                    ' their fill would drop the rows just loaded.
                    oAdpFoundRows.ClearBeforeFill = False
                    If bIsExportInterface Then
                      ' - do not change the value output parameter >> use the commandDBAdapter with the right SQL code ---- (start)
                      Dim sSelectionFullCurrentUpdate As String = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sSelectionFutureItemLoad)
                      ' Select returns the matching rows, which are assigned to a typed
                      ' StatisticheRow array.
                      Dim rowsModifiedCurrent() As Datasets.cemfuDataSet.StatisticheRow = dsBreaksData.Statistiche.Select(sSelectionFullCurrentUpdate)
                      If Not (rowsModifiedCurrent Is Nothing) AndAlso rowsModifiedCurrent.Length > 0 Then
                        Dim nUpdatedCurrent As Integer = 0

                        ' Adds one export per matched row in memory: 4 becomes 5, and a Null
                        ' counter becomes 1.
                        For Each rEx As Datasets.cemfuDataSet.StatisticheRow In rowsModifiedCurrent
                          If Not (rEx.IsContatoreEsportazioniNull) Then
                            rEx.ContatoreEsportazioni += 1
                          Else
                            rEx.ContatoreEsportazioni = 1
                          End If
                        Next

                        ' ExportDataAdapter sends only current minus original. With 4 loaded, 5 in
                        ' memory and 7 stored by another writer, the database gets 7 + (5 - 4) =
                        ' 8, and the output parameter brings 8 back into the row.
                        nUpdatedCurrent = proUpdateModifiedCurrent(rowsModifiedCurrent, ExportDataAdapter)

                        proLog("AfterFill", sender, String.Format(MASK_LOG_EXPORTED, nTableBreaksExternalFillRows, nTableMissedRows, nUpdatedCurrent))
                      End If
                      ' - do not change the value output parameter >> use the commandDBAdapter with the right SQL code ---- (end)

                    Else
                      ' Non-export fills only log the load result.
                      proLog("AfterFill", sender, String.Format(MASK_LOG_FILLED, nTableBreaksExternalFillRows, nTableMissedRows))
                    End If
                  End If

                  '' - Fill in only the table break info that are currently missing on the global breaks dataset --- (end)
                End If

                ' Closes this table's inner progress bar; its steps were logged once per child
                ' row.
                Framework.App.BaseApp.Current.GlobalLogger.PopProgressBar(guidT_Fill_Named)

              End If
            End If

            ' - **************************************************************************************************************************************************************************************************
            Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidT_Fill_Stats, String.Format(Constants.FILLSTATSCOMMAND_MASK, sTableName), 1)
            ' - **************************************************************************************************************************************************************************************************
          Next

          ' - **************************************************************************************************************************************************************************************************
          Framework.App.BaseApp.Current.GlobalLogger.PopProgressBar(guidT_Fill_Stats)
          ' - **************************************************************************************************************************************************************************************************
        End Using
      End If

    Catch ex As Exception
      ' Any failure in this handler is only logged and does not fail the fill.
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Writes the Statistiche changes prepared by BeforeUpdate. Modified rows go through the
  ''' delta-based internal UPDATE and deleted rows through the DELETE. Added rows are not selected,
  ''' because BeforeUpdate writes new rows itself. This handler has no Try, so an exception from the
  ''' cast or the selection reaches the caller; the write helpers still catch their own database
  ''' errors.
  ''' </summary>
  Public Sub AfterUpdate(sender As IDataObject, e As DataObjectEventArgs)
    ' Only commands that include Statistiche as a child table are handled.
    If Not (e.Command.ChildTables.Contains("Statistiche")) Then Return

    ' Holds Integer.MinValue after a failed write, which shows in the log as -2147483648/n.
    Dim nTotalRowsUpdated As Integer = 0

    ' Implicit conversion of Source; a different dataset type throws here.
    Dim dsUpdated As Datasets.cemfuDataSet = e.Source

    ' An empty filter and sort with a row-state filter return every row in that state.
    ' ModifiedCurrent gives modified rows with their current values, which the delta UPDATE
    ' compares with their originals.
    Dim aryDSUpdated As Datasets.cemfuDataSet.StatisticheRow() = CType(dsUpdated.Statistiche.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent), Datasets.cemfuDataSet.StatisticheRow())
    ' Deleted rows come from Delete calls such as those BeforeUpdate makes for removed children.
    Dim aryDSDeleted As Datasets.cemfuDataSet.StatisticheRow() = CType(dsUpdated.Statistiche.Select(String.Empty, String.Empty, DataViewRowState.Deleted), Datasets.cemfuDataSet.StatisticheRow())
    ' Skips the connection and transaction entirely when nothing was modified.
    If Not (aryDSUpdated Is Nothing) AndAlso aryDSUpdated.Length <> 0 Then
      ' - **************************************************************************************************************************************************************************************************
      nTotalRowsUpdated = proUpdateModifiedCurrent(aryDSUpdated)
      ' Example: 'UPDATE Statistiche record returned 3/3' when all three modified rows were
      ' written.
      proLog("AfterUpdate", sender, String.Format("UPDATE Statistiche record returned {0}/{1}", nTotalRowsUpdated, aryDSUpdated.Length))
      ' - **************************************************************************************************************************************************************************************************
    End If

    ' Same guard for deletions.
    If Not (aryDSDeleted Is Nothing) AndAlso aryDSDeleted.Length <> 0 Then
      ' - **************************************************************************************************************************************************************************************************
      nTotalRowsUpdated = proUpdateDeleted(aryDSDeleted)
      ' nTotalRowsUpdated is reused, so this line shows only the delete result.
      proLog("AfterUpdate", sender, String.Format("DELETE Statistiche record returned {0}/{1}", nTotalRowsUpdated, aryDSDeleted.Length))
      ' - **************************************************************************************************************************************************************************************************
    End If
  End Sub

  ''' <summary>
  ''' Prepares Statistiche for each changed child row before the children are saved. It creates or
  ''' refreshes the Statistiche row with the child's GUID, inserts newly created ones immediately,
  ''' and marks the Statistiche row of each deleted child for deletion. Existing rows are left
  ''' Modified for AfterUpdate.
  ''' </summary>
  Public Sub BeforeUpdate(sender As IDataObject, e As DataObjectEventArgs)
    Try
      If e.Command.ChildTables.Contains("Statistiche") Then

        ' Example output: 'INSERT Statistiche record X returned 2/2' for child table X with two
        ' newly created parents.
        Const MASK_LOG As String = "{0} Statistiche record {1} returned {2}/{3}"

        Dim dsUpdated As Datasets.cemfuDataSet = e.Source
        ' For import commands, each touched Statistiche row also gets its import counter bumped.
        Dim bIsImportInterface As Boolean = DataObjectCommandHelper.IsImportInterface(e.Command.ParentCommand)
        ' Outer progress bar with one step per child table name, whether or not the table is
        ' handled.
        Dim guidT_Update_Stats As Guid = Framework.App.BaseApp.Current.GlobalLogger.PushProgressBar("Update", e.Command.ChildTables.Count)
        For Each sTableName As String In e.Command.ChildTables
          ' - **************************************************************************************************************************************************************************************************
          Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidT_Update_Stats, String.Format(Constants.UPDATESTATSCOMMAND_MASK, sTableName))
          ' - **************************************************************************************************************************************************************************************************
          If sTableName <> "Statistiche" AndAlso dsUpdated.Tables.Contains(sTableName) Then

            ' A child table of the command that is present in the dataset and is not Statistiche.
            Dim dtBreak As DataTable = dsUpdated.Tables(sTableName)

            ' Relation name by convention, e.g. FK_X_Statistiche for table X. Tables without it,
            ' without GUID or without rows are skipped.
            Dim currRelation As Object = String.Format("FK_{0}_Statistiche", sTableName)
            If dtBreak.ParentRelations.Contains(currRelation) AndAlso dtBreak.Columns.Contains("GUID") AndAlso dtBreak.Rows.Count > 0 Then

              ' Inner progress bar with one step per child row, unchanged ones included.
              Dim guidT_Update_Named As Guid = Framework.App.BaseApp.Current.GlobalLogger.PushProgressBar("Update", dtBreak.Rows.Count, String.Format(Constants.UPDATECOMMAND_MASK, "Statistiche"))

              ' Parents created in this pass for one child table. It is created only when needed,
              ' so a table with no new parents sends no INSERT.
              Dim lstUpdateInsert As List(Of Datasets.cemfuDataSet.StatisticheRow) = Nothing
              For Each dr As DataRow In dtBreak.Rows
                ' Unchanged children leave their Statistiche row alone; only added, modified and
                ' deleted rows count.
                If dr.RowState <> DataRowState.Unchanged Then
                  If dr.RowState = DataRowState.Deleted Then
                    ' - Propaga la cancellazione del parent se il child è stato eliminato --- (start)
                    Dim currentTableBreakChildGUID As Guid = CType(dr("GUID", DataRowVersion.Original), Guid)
                    ' The parent is looked up by key with the child's original GUID.
                    Dim dsBreak As Datasets.cemfuDataSet.StatisticheRow = dsUpdated.Statistiche.FindByGUID(currentTableBreakChildGUID)
                    If Not (dsBreak Is Nothing) Then
                      ' Delete only marks the row, and AfterUpdate sends the DELETE. A row still
                      ' in the Added state is removed from the table outright, since ADO.NET drops
                      ' deleted added rows.
                      dsBreak.Delete()
                    End If
                    ' - Propaga la cancellazione del parent se il child è stato eliminato --- (end)
                  Else

                    ' Current GUID of an added or modified child; it becomes the key of a new
                    ' parent.
                    Dim currentTableBreakGUID As Guid = CType(dr("GUID"), Guid)

                    ' Nothing means the child has no Statistiche row in the dataset, either
                    ' because it is new or because its row was never loaded.
                    Dim dtCurrentBreakParent As Datasets.cemfuDataSet.StatisticheRow = dr.GetParentRow(currRelation)
                    If dtCurrentBreakParent Is Nothing Then
                      ' - Insert the missing parent --- (start)
                      dtCurrentBreakParent = dsUpdated.Statistiche.NewStatisticheRow

                      ' The new parent shares the child's GUID, which is what links the two
                      ' through the FK relation.
                      dtCurrentBreakParent.GUID = currentTableBreakGUID
                      ' Records which child table the statistics belong to.
                      dtCurrentBreakParent.Tabella = sTableName
                      ' Creation time is taken from the local clock at preparation time.
                      dtCurrentBreakParent.dtCreazione = Now
                      ' Left Null so the increment below starts a new row's modification counter
                      ' at 0 instead of 1.
                      dtCurrentBreakParent.SetContatoreModificheNull()
                      ' Starts at 0; an import command raises it to 1 a few lines below.
                      dtCurrentBreakParent.ContatoreImportazioni = 0
                      ' Starts at 0; only export fills increase it later.
                      dtCurrentBreakParent.ContatoreEsportazioni = 0
                      ' The creator is stamped only on rows created here; existing parents keep
                      ' theirs.
                      dtCurrentBreakParent.UtenteCreazioneCI = sUserCI
                    End If

                    ' Runs for new and existing parents alike, so each added or modified child
                    ' refreshes its parent's timestamp, counter and modifying user.
                    dtCurrentBreakParent.dtModifica = Now
                    ' Null gives 0, otherwise the value plus one. A new row ends at 0, and an
                    ' existing row at 3 becomes 4, which the internal UPDATE then adds as a delta
                    ' of 1 to the stored value.
                    dtCurrentBreakParent.ContatoreModifiche = If(dtCurrentBreakParent.IsContatoreModificheNull(), 0, dtCurrentBreakParent.ContatoreModifiche + 1)

                    If bIsImportInterface Then
                      ' Import counter: a new row goes from 0 to 1, Null becomes 1 and 2 becomes
                      ' 3.
                      dtCurrentBreakParent.ContatoreImportazioni = If(dtCurrentBreakParent.IsContatoreImportazioniNull(), 1, dtCurrentBreakParent.ContatoreImportazioni + 1)
                    End If
                    ' The modifying user is stamped on every handled parent, old or new.
                    dtCurrentBreakParent.UtenteModificaCI = sUserCI

                    ' Only parents created above are still Detached. They are added to the table
                    ' and queued for the immediate insert, while existing parents stay Modified
                    ' for AfterUpdate.
                    If dtCurrentBreakParent.RowState = DataRowState.Detached Then
                      dsUpdated.Statistiche.AddStatisticheRow(dtCurrentBreakParent)
                      If lstUpdateInsert Is Nothing Then
                        ' First queued parent of this table creates the list.
                        lstUpdateInsert = New List(Of Datasets.cemfuDataSet.StatisticheRow)() From {dtCurrentBreakParent}
                      Else
                        lstUpdateInsert.Add(dtCurrentBreakParent)
                      End If
                    End If

                    ' - Insert the missing parent --- (end)
                  End If
                End If

                ' - **************************************************************************************************************************************************************************************************
                Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidT_Update_Named, String.Format(Constants.UPDATECOMMAND_MASK, "Statistiche"), 1)
                ' - **************************************************************************************************************************************************************************************************
              Next

              ' Sends the INSERT only when at least one parent was created for this table.
              If Not (lstUpdateInsert Is Nothing) AndAlso lstUpdateInsert.Count <> 0 Then
                ' The internal INSERT updates instead when the GUID is already stored. The
                ' returned count is Integer.MinValue if the write failed, and it is logged as is.
                Dim nTableBreakInserted As Integer = proUpdateAdded(lstUpdateInsert.ToArray())
                proLog("BeforeUpdate", sender, String.Format(MASK_LOG, "INSERT", sTableName, nTableBreakInserted, lstUpdateInsert.Count))
              End If

              ' - **************************************************************************************************************************************************************************************************
              Framework.App.BaseApp.Current.GlobalLogger.PopProgressBar(guidT_Update_Named)
              ' - **************************************************************************************************************************************************************************************************
            End If
          End If

          ' - **************************************************************************************************************************************************************************************************
          Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidT_Update_Stats, String.Format(Constants.UPDATESTATSCOMMAND_MASK, sTableName), 1)
          ' - **************************************************************************************************************************************************************************************************
        Next
        ' - **************************************************************************************************************************************************************************************************
        Framework.App.BaseApp.Current.GlobalLogger.PopProgressBar(guidT_Update_Stats)
        ' - **************************************************************************************************************************************************************************************************
      End If
    Catch ex As Exception
      ' Failures are only logged, so the child update still goes ahead.
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
    End Try

  End Sub

#End Region

#Region "Protected members"

  ''' <summary>
  ''' Built on first use and cached for regular Statistiche writes. The proUpdate helpers attach a
  ''' fresh connection and transaction to the needed command on each call.
  ''' </summary>
  Protected Overridable ReadOnly Property InternalDataAdapter As DbDataAdapter
    Get
      ' Lazy initialisation; the commands and mappings below are built only once per instance.
      If cInternalDataAdapter Is Nothing Then

        ' Provider tools for the configured database type create the adapter and its commands.
        Dim clsTool As Framework.Data.DataToolsFactory = Framework.Data.DataToolsFactory.[Current](Framework.App.BaseApp.Current.ConnectionMan.DatabaseType)
        Dim dtsTableMapping As DataTableMapping = New DataTableMapping()
        Dim sbCommandText As StringBuilder = Nothing

        ' Maps the adapter's default source name 'Table' to the dataset table Statistiche, with
        ' each column mapped to the same name.
        dtsTableMapping.SourceTable = "Table"
        dtsTableMapping.DataSetTable = "Statistiche"
        dtsTableMapping.ColumnMappings.Add("GUID", "GUID")
        dtsTableMapping.ColumnMappings.Add("dtCreazione", "dtCreazione")
        dtsTableMapping.ColumnMappings.Add("dtModifica", "dtModifica")
        dtsTableMapping.ColumnMappings.Add("ContatoreModifiche", "ContatoreModifiche")
        dtsTableMapping.ColumnMappings.Add("ContatoreImportazioni", "ContatoreImportazioni")
        dtsTableMapping.ColumnMappings.Add("ContatoreEsportazioni", "ContatoreEsportazioni")
        dtsTableMapping.ColumnMappings.Add("UtenteCreazioneCI", "UtenteCreazioneCI")
        dtsTableMapping.ColumnMappings.Add("UtenteModificaCI", "UtenteModificaCI")
        dtsTableMapping.ColumnMappings.Add("Tabella", "Tabella")
        ' The adapter instance comes from the provider factory rather than a concrete class.
        cInternalDataAdapter = clsTool.Activate(Of DbDataAdapter)()
        cInternalDataAdapter.TableMappings.Add(dtsTableMapping)

        cInternalDataAdapter.UpdateCommand = clsTool.Activate(Of DbCommand)()
        ' Counters are updated by delta: the stored value grows by current minus original, so
        ' changes from other sessions are kept. With 5 stored and a row changed from 3 to 4, the
        ' result is 6. The export counter is not written by this statement.
        sbCommandText = New StringBuilder("UPDATE [Statistiche] SET [dtModifica] = @dtModifica, [ContatoreModifiche] = [ContatoreModifiche] + (@ContatoreModifiche - @Original_ContatoreModifiche), [ContatoreImportazioni] = [ContatoreImportazioni] + (@ContatoreImportazioni - @Original_ContatoreImportazioni), [UtenteModificaCI] = @UtenteModificaCI WHERE [GUID] = @Original_GUID; ")
        ' When the update hit a row (@@ROWCOUNT not zero), the stored values are read back into
        ' the output parameters. The row then holds the database totals rather than the local
        ' ones.
        sbCommandText.AppendLine("IF @@ROWCOUNT <> 0 SELECT @dtModifica = [dtModifica], @ContatoreModifiche = [ContatoreModifiche], @ContatoreImportazioni = [ContatoreImportazioni], @ContatoreEsportazioni = [ContatoreEsportazioni], @UtenteModificaCI = [UtenteModificaCI] FROM [Statistiche] WHERE ([GUID] = @Original_GUID) ORDER BY [dtModifica] DESC, [dtCreazione] DESC")
        cInternalDataAdapter.UpdateCommand.CommandText = sbCommandText.ToString()
        cInternalDataAdapter.UpdateCommand.CommandType = CommandType.Text
        ' Copies the read-back output parameter values into the DataRow after each row's update.
        cInternalDataAdapter.UpdateCommand.UpdatedRowSource = UpdateRowSource.OutputParameters
        ' InputOutput: the local timestamp is sent and the stored one is returned.
        cInternalDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@dtModifica", SqlDbType.DateTime, 0, ParameterDirection.InputOutput, 0, 0, "dtModifica", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@ContatoreModifiche", SqlDbType.Int, 0, ParameterDirection.InputOutput, 0, 0, "ContatoreModifiche", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        ' Original versions give the baseline of each delta.
        cInternalDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Original_ContatoreModifiche", SqlDbType.Int, 0, ParameterDirection.Input, 0, 0, "ContatoreModifiche", DataRowVersion.Original, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@ContatoreImportazioni", SqlDbType.Int, 0, ParameterDirection.InputOutput, 0, 0, "ContatoreImportazioni", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Original_ContatoreImportazioni", SqlDbType.Int, 0, ParameterDirection.Input, 0, 0, "ContatoreImportazioni", DataRowVersion.Original, False, Nothing, String.Empty, String.Empty, String.Empty))
        ' Output only: the export counter is never sent by this UPDATE, only refreshed from the
        ' database.
        cInternalDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@ContatoreEsportazioni", SqlDbType.Int, 0, ParameterDirection.[Output], 0, 0, "ContatoreEsportazioni", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@UtenteModificaCI", SqlDbType.NVarChar, 0, ParameterDirection.InputOutput, 0, 0, "UtenteModificaCI", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        ' The WHERE uses the original GUID, so the stored record is found even if the key changed
        ' locally.
        cInternalDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Original_GUID", SqlDbType.UniqueIdentifier, 0, ParameterDirection.Input, 0, 0, "GUID", DataRowVersion.Original, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.DeleteCommand = clsTool.Activate(Of DbCommand)()
        ' Deletes by the GUID the row had when loaded.
        sbCommandText = New StringBuilder("DELETE FROM [Statistiche] WHERE [GUID] = @Original_GUID")
        cInternalDataAdapter.DeleteCommand.CommandText = sbCommandText.ToString()
        cInternalDataAdapter.DeleteCommand.CommandType = CommandType.Text
        cInternalDataAdapter.DeleteCommand.Parameters.Add(New SqlClient.SqlParameter("@Original_GUID", SqlDbType.UniqueIdentifier, 0, ParameterDirection.Input, 0, 0, "GUID", DataRowVersion.Original, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand = clsTool.Activate(Of DbCommand)()
        ' The insert acts as an upsert. If the GUID already exists, all its columns, counters
        ' included, are overwritten with the local values; otherwise a new row is inserted.
        ' Queuing a row whose GUID is already stored therefore does not insert a second one.
        sbCommandText = New StringBuilder("IF EXISTS (SELECT [GUID] FROM [Statistiche] WHERE [GUID] = @GUID) ")
        sbCommandText.AppendLine("BEGIN ")
        sbCommandText.AppendLine("UPDATE [Statistiche] SET [GUID] = @GUID, [dtCreazione] = @dtCreazione, [dtModifica] = @dtModifica, [ContatoreModifiche] = @ContatoreModifiche, [ContatoreImportazioni] = @ContatoreImportazioni, [ContatoreEsportazioni] = @ContatoreEsportazioni, [UtenteCreazioneCI] = @UtenteCreazioneCI, [UtenteModificaCI] = @UtenteModificaCI, [Tabella] = @Tabella WHERE [GUID] = @GUID ")
        sbCommandText.AppendLine("END ")
        sbCommandText.AppendLine("ELSE ")
        sbCommandText.AppendLine("BEGIN ")
        sbCommandText.AppendLine("INSERT INTO [Statistiche] ([GUID], [dtCreazione], [dtModifica], [ContatoreModifiche], [ContatoreImportazioni], [ContatoreEsportazioni], [UtenteCreazioneCI], [UtenteModificaCI], [Tabella]) VALUES (@GUID, @dtCreazione, @dtModifica, @ContatoreModifiche, @ContatoreImportazioni, @ContatoreEsportazioni, @UtenteCreazioneCI, @UtenteModificaCI, @Tabella) ")
        sbCommandText.AppendLine("END ")
        cInternalDataAdapter.InsertCommand.CommandText = sbCommandText.ToString()
        cInternalDataAdapter.InsertCommand.CommandType = CommandType.Text
        ' The InputOutput directions have no effect on the row, because proUpdateAdded sets
        ' UpdatedRowSource to None before inserting.
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@GUID", SqlDbType.UniqueIdentifier, 0, ParameterDirection.InputOutput, 0, 0, "GUID", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@dtCreazione", SqlDbType.DateTime, 0, ParameterDirection.InputOutput, 0, 0, "dtCreazione", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@dtModifica", SqlDbType.DateTime, 0, ParameterDirection.InputOutput, 0, 0, "dtModifica", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@ContatoreModifiche", SqlDbType.Int, 0, ParameterDirection.InputOutput, 0, 0, "ContatoreModifiche", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@ContatoreImportazioni", SqlDbType.Int, 0, ParameterDirection.InputOutput, 0, 0, "ContatoreImportazioni", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@ContatoreEsportazioni", SqlDbType.Int, 0, ParameterDirection.InputOutput, 0, 0, "ContatoreEsportazioni", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@UtenteCreazioneCI", SqlDbType.NVarChar, 0, ParameterDirection.InputOutput, 0, 0, "UtenteCreazioneCI", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@UtenteModificaCI", SqlDbType.NVarChar, 0, ParameterDirection.InputOutput, 0, 0, "UtenteModificaCI", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cInternalDataAdapter.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@Tabella", SqlDbType.NVarChar, 0, ParameterDirection.InputOutput, 0, 0, "Tabella", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
      End If

      ' Returns the cached adapter on every later call.
      Return cInternalDataAdapter

    End Get
  End Property
  ''' <summary>
  ''' Nothing until InternalDataAdapter is first read.
  ''' </summary>
  Private cInternalDataAdapter As DbDataAdapter = Nothing

  ''' <summary>
  ''' Same lazy pattern for export counting. Its UPDATE touches only ContatoreEsportazioni by delta
  ''' and reads the stored total back. It has no insert or delete command, so only modified rows may
  ''' be passed to it.
  ''' </summary>
  Protected Overridable ReadOnly Property ExportDataAdapter As DbDataAdapter
    Get
      If cExportDataAdapter Is Nothing Then
        Dim clsTool As Framework.Data.DataToolsFactory = Framework.Data.DataToolsFactory.[Current](Framework.App.BaseApp.Current.ConnectionMan.DatabaseType)
        Dim dtsTableMapping As DataTableMapping = New DataTableMapping()
        Dim sbCommandText As StringBuilder = Nothing

        dtsTableMapping.SourceTable = "Table"
        dtsTableMapping.DataSetTable = "Statistiche"
        dtsTableMapping.ColumnMappings.Add("GUID", "GUID")
        dtsTableMapping.ColumnMappings.Add("dtCreazione", "dtCreazione")
        dtsTableMapping.ColumnMappings.Add("dtModifica", "dtModifica")
        dtsTableMapping.ColumnMappings.Add("ContatoreModifiche", "ContatoreModifiche")
        dtsTableMapping.ColumnMappings.Add("ContatoreImportazioni", "ContatoreImportazioni")
        dtsTableMapping.ColumnMappings.Add("ContatoreEsportazioni", "ContatoreEsportazioni")
        dtsTableMapping.ColumnMappings.Add("UtenteCreazioneCI", "UtenteCreazioneCI")
        dtsTableMapping.ColumnMappings.Add("UtenteModificaCI", "UtenteModificaCI")
        dtsTableMapping.ColumnMappings.Add("Tabella", "Tabella")
        cExportDataAdapter = clsTool.Activate(Of DbDataAdapter)()
        cExportDataAdapter.TableMappings.Add(dtsTableMapping)

        cExportDataAdapter.UpdateCommand = clsTool.Activate(Of DbCommand)()
        ' Example: stored 7, row changed locally from 4 to 5 gives 7 + 1 = 8.
        sbCommandText = New StringBuilder("UPDATE [Statistiche] SET [ContatoreEsportazioni] = [ContatoreEsportazioni] + (@ContatoreEsportazioni - @Original_ContatoreEsportazioni) WHERE [GUID] = @Original_GUID; ")
        ' Reads the new total back only when a row was updated.
        sbCommandText.AppendLine("IF @@ROWCOUNT <> 0 SELECT @ContatoreEsportazioni = [ContatoreEsportazioni] FROM [Statistiche] WHERE ([GUID] = @Original_GUID) ORDER BY [dtModifica] DESC, [dtCreazione] DESC")
        cExportDataAdapter.UpdateCommand.CommandText = sbCommandText.ToString()
        cExportDataAdapter.UpdateCommand.CommandType = CommandType.Text
        ' OutputParameters copies the returned total into the row.
        cExportDataAdapter.UpdateCommand.UpdatedRowSource = UpdateRowSource.OutputParameters
        cExportDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@ContatoreEsportazioni", SqlDbType.Int, 0, ParameterDirection.InputOutput, 0, 0, "ContatoreEsportazioni", DataRowVersion.Current, False, Nothing, String.Empty, String.Empty, String.Empty))
        cExportDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Original_ContatoreEsportazioni", SqlDbType.Int, 0, ParameterDirection.Input, 0, 0, "ContatoreEsportazioni", DataRowVersion.Original, False, Nothing, String.Empty, String.Empty, String.Empty))
        ' The original GUID selects the stored row.
        cExportDataAdapter.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Original_GUID", SqlDbType.UniqueIdentifier, 0, ParameterDirection.Input, 0, 0, "GUID", DataRowVersion.Original, False, Nothing, String.Empty, String.Empty, String.Empty))
      End If

      Return cExportDataAdapter

    End Get
  End Property
  ''' <summary>
  ''' Nothing until ExportDataAdapter is first read.
  ''' </summary>
  Private cExportDataAdapter As DbDataAdapter

  ''' <summary>
  ''' Writes an Info line under the data object's type name, formatted with MASK_LOG, only when the
  ''' logger accepts Info. It returns the logger's result, or False when skipped or when anything
  ''' throws; a Nothing obj, for instance, throws and is swallowed here.
  ''' </summary>
  Protected Overridable Function proLog(ByVal sMethod As String, ByVal obj As IDataObject, ByVal sText As String) As Boolean
    Dim bRet As Boolean = False
    Try
      ' Checks the severity first, so no string formatting happens when Info is filtered out.
      If (Framework.App.BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.Info) Then
        bRet = Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine(obj.GetType().Name, enGlobalLoggerSeverity.Info, MASK_LOG, sMethod, sText)
      End If
    Catch ex As Exception
      ' Logging failures never propagate to the data handlers.
      bRet = False
    End Try
    Return bRet
  End Function

  ''' <summary>
  ''' True only when the parent command implements ICommandExporter and its name begins with
  ''' 'export' in any letter case. AfterFillLegacy uses it.
  ''' </summary>
  Protected Overridable Function proIsExportInterface(ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As Boolean
    If command Is Nothing Then Return False
    If command.ParentCommand Is Nothing Then Return False
    If Not (TypeOf command.ParentCommand Is ICommandExporter) Then Return False
    ' Names shorter than six characters are rejected first, so Substring(0, 6) cannot throw.
    If command.ParentCommand.Name.Length < 6 Then Return False
    If command.ParentCommand.Name.Substring(0, 6).ToLowerInvariant() <> "export" Then Return False
    Return True
  End Function

  ''' <summary>
  ''' Import counterpart: ICommandImporter plus a name starting with 'import', case-insensitive.
  ''' BeforeUpdateLegacy uses it.
  ''' </summary>
  Protected Overridable Function proIsImportInterface(ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As Boolean
    If command Is Nothing Then Return False
    If command.ParentCommand Is Nothing Then Return False
    If Not (TypeOf command.ParentCommand Is ICommandImporter) Then Return False
    ' Length guard keeps Substring(0, 6) from throwing on short names.
    If command.ParentCommand.Name.Length < 6 Then Return False
    If command.ParentCommand.Name.Substring(0, 6).ToLowerInvariant() <> "import" Then Return False
    Return True
  End Function

  ''' <summary>
  ''' Defaults to the cached internal adapter with the delta UPDATE.
  ''' </summary>
  Protected Overridable Function proUpdateModifiedCurrent(ByRef rowsModifiedCurrent() As Datasets.cemfuDataSet.StatisticheRow) As Integer
    Return proUpdateModifiedCurrent(rowsModifiedCurrent, InternalDataAdapter)
  End Function

  ''' <summary>
  ''' Sends modified rows through the adapter's UpdateCommand on a new connection inside one
  ''' transaction. It returns the adapter's row count, or Integer.MinValue after any failure, with a
  ''' rollback. Only UpdateCommand is bound to the connection, so every row passed must be in the
  ''' Modified state.
  ''' </summary>
  Protected Overridable Function proUpdateModifiedCurrent(ByRef rowsModifiedCurrent() As Datasets.cemfuDataSet.StatisticheRow, ByRef adapter As DbDataAdapter) As Integer
    ' The MinValue sentinel lets callers tell a failure apart from zero rows written.
    Dim nRet As Integer = Integer.MinValue

    ' The connection string is requested under a name identifying this method, and the Using
    ' disposes the connection.
    Using cnnUpdateModifiedCurrent As DbConnection = Framework.Data.DataToolsFactory.Current(Framework.App.BaseApp.Current.ConnectionMan.DatabaseType).Activate(Of DbConnection)(Framework.App.BaseApp.Current.ConnectionMan.MyConnection("comStatisticheCompanion.proUpdateModifiedCurrent").ConnectionString)
      cnnUpdateModifiedCurrent.Open()
      Dim dbTransaction As DbTransaction = cnnUpdateModifiedCurrent.BeginTransaction
      Try
        ' Set on each call, so the read-back values are copied into the rows whatever the cached
        ' command last had.
        adapter.UpdateCommand.UpdatedRowSource = UpdateRowSource.OutputParameters
        ' One row per round trip, so each statement's output parameters are copied to its own row.
        adapter.UpdateBatchSize = 1
        adapter.UpdateCommand.Connection = cnnUpdateModifiedCurrent
        adapter.UpdateCommand.Transaction = dbTransaction
        ' On success the adapter accepts each row's changes, leaving the rows Unchanged. A row
        ' whose GUID is not stored affects zero rows, which the adapter reports as a concurrency
        ' error that lands in the Catch.
        nRet = adapter.Update(rowsModifiedCurrent)
        If Not (dbTransaction Is Nothing) Then
          ' Commits only after all rows went through.
          dbTransaction.Commit()
        End If
      Catch ex As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        ' Marks the failure for the caller's log; earlier rows of this call are rolled back with
        ' the rest.
        nRet = Integer.MinValue
        ' A rollback failure is logged too and does not replace the outcome already recorded.
        Try
          If Not (dbTransaction Is Nothing) Then
            dbTransaction.Rollback()
          End If
        Catch ex2 As Exception
          Framework.App.BaseApp.Current.GlobalLogger.Append(ex2)
        End Try
      Finally
        ' Explicit close on every path, before the Using disposes the connection.
        If cnnUpdateModifiedCurrent.State = ConnectionState.Open Then
          cnnUpdateModifiedCurrent.Close()
        End If
      End Try
    End Using

    Return nRet
  End Function

  ''' <summary>
  ''' Defaults to the cached internal adapter with the DELETE by original GUID.
  ''' </summary>
  Protected Overridable Function proUpdateDeleted(ByRef rowsDeleted() As Datasets.cemfuDataSet.StatisticheRow) As Integer
    Return proUpdateDeleted(rowsDeleted, InternalDataAdapter)
  End Function

  ''' <summary>
  ''' Same connection and transaction pattern as the update helper, bound to DeleteCommand only. The
  ''' rows passed must be in the Deleted state, and the result is Integer.MinValue on failure.
  ''' </summary>
  Protected Overridable Function proUpdateDeleted(ByRef rowsDeleted() As Datasets.cemfuDataSet.StatisticheRow, ByRef adapter As DbDataAdapter) As Integer
    Dim nRet As Integer = Integer.MinValue

    Using cnnUpdateDeleted As DbConnection = Framework.Data.DataToolsFactory.Current(Framework.App.BaseApp.Current.ConnectionMan.DatabaseType).Activate(Of DbConnection)(Framework.App.BaseApp.Current.ConnectionMan.MyConnection("comStatisticheCompanion.proUpdateDeleted").ConnectionString)
      cnnUpdateDeleted.Open()
      Dim dbTransaction As DbTransaction = cnnUpdateDeleted.BeginTransaction
      Try
        ' A DELETE returns nothing to copy back into the row.
        adapter.DeleteCommand.UpdatedRowSource = UpdateRowSource.None
        ' One row per round trip.
        adapter.UpdateBatchSize = 1
        adapter.DeleteCommand.Connection = cnnUpdateDeleted
        adapter.DeleteCommand.Transaction = dbTransaction
        ' A GUID that is no longer stored affects zero rows and is reported as a concurrency
        ' error, which is caught below.
        nRet = adapter.Update(rowsDeleted)
        If Not (dbTransaction Is Nothing) Then
          dbTransaction.Commit()
        End If
      Catch ex As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        ' MinValue marks the failure; the transaction is rolled back below.
        nRet = Integer.MinValue
        Try
          If Not (dbTransaction Is Nothing) Then
            ' Undoes the deletions already sent in this call.
            dbTransaction.Rollback()
          End If
        Catch ex2 As Exception
          Framework.App.BaseApp.Current.GlobalLogger.Append(ex2)
        End Try
      Finally
        ' Explicit close on every path before dispose.
        If cnnUpdateDeleted.State = ConnectionState.Open Then
          cnnUpdateDeleted.Close()
        End If
      End Try
    End Using

    Return nRet
  End Function

  ''' <summary>
  ''' Defaults to the cached internal adapter with the upsert INSERT.
  ''' </summary>
  Protected Overridable Function proUpdateAdded(ByRef rowsAdded() As Datasets.cemfuDataSet.StatisticheRow) As Integer
    Return proUpdateAdded(rowsAdded, InternalDataAdapter)
  End Function

  ''' <summary>
  ''' Same pattern bound to InsertCommand only, so the rows passed must be in the Added state. On
  ''' success they become Unchanged, which keeps AfterUpdate from selecting them.
  ''' </summary>
  Protected Overridable Function proUpdateAdded(ByRef rowsAdded() As Datasets.cemfuDataSet.StatisticheRow, ByRef adapter As DbDataAdapter) As Integer
    Dim nRet As Integer = Integer.MinValue

    Using cnnUpdateAdded As DbConnection = Framework.Data.DataToolsFactory.Current(Framework.App.BaseApp.Current.ConnectionMan.DatabaseType).Activate(Of DbConnection)(Framework.App.BaseApp.Current.ConnectionMan.MyConnection("comStatisticheCompanion.proUpdateAdded").ConnectionString)
      cnnUpdateAdded.Open()
      Dim dbTransaction As DbTransaction = cnnUpdateAdded.BeginTransaction
      Try
        ' Nothing is read back; the rows keep their local values.
        adapter.InsertCommand.UpdatedRowSource = UpdateRowSource.None
        ' One row per round trip.
        adapter.UpdateBatchSize = 1
        adapter.InsertCommand.Connection = cnnUpdateAdded
        adapter.InsertCommand.Transaction = dbTransaction
        ' Runs the upsert for each row inside the transaction.
        nRet = adapter.Update(rowsAdded)
        If Not (dbTransaction Is Nothing) Then
          dbTransaction.Commit()
        End If
      Catch ex As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        ' MinValue marks the failure; the queued rows stay Added in the dataset.
        nRet = Integer.MinValue
        Try
          If Not (dbTransaction Is Nothing) Then
            ' Undoes the inserts already sent in this call.
            dbTransaction.Rollback()
          End If
        Catch ex2 As Exception
          Framework.App.BaseApp.Current.GlobalLogger.Append(ex2)
        End Try
      Finally
        ' Explicit close on every path before dispose.
        If cnnUpdateAdded.State = ConnectionState.Open Then
          cnnUpdateAdded.Close()
        End If
      End Try
    End Using

    Return nRet
  End Function

#End Region

#Region "Ctor & dtor"

  ''' <summary>
  ''' Captures the user and the alternative UPDATE text once per instance; the adapters are built
  ''' later, on first use.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    ' Mid(…, 1, 254) keeps at most the first 254 characters and returns a shorter identifier
    ' unchanged.
    Me.sUserCI = Mid(Framework.App.BaseApp.Current.EventMan.UserCI(True), 1, 254)
    ' Unlike the internal delta UPDATE, this text overwrites every column, counters included, with
    ' the local values, then selects the row back by GUID.
    sAlternativeUpdateCommand = "UPDATE [Statistiche] SET [GUID] = @GUID, [dtCreazione] = @dtCreazione, [dtModifica] = @dtModifica, [ContatoreModifiche] = @ContatoreModifiche, [ContatoreImportazioni] = @ContatoreImportazioni, [ContatoreEsportazioni] = @ContatoreEsportazioni, [UtenteCreazioneCI] = @UtenteCreazioneCI, [UtenteModificaCI] = @UtenteModificaCI, [Tabella] = @Tabella WHERE ([GUID] = @Original_GUID);" & vbCrLf & _
                              "SELECT GUID, dtCreazione, dtModifica, ContatoreModifiche, ContatoreImportazioni, ContatoreEsportazioni, UtenteCreazioneCI, UtenteModificaCI, Tabella FROM Statistiche WHERE (GUID = @GUID) ORDER BY dtModifica DESC, dtCreazione DESC"
  End Sub
#End Region

#Region "Legacy"

  ''' <summary>
  ''' Variant of AfterFill that gathers the missing GUIDs of all child tables into one list and
  ''' loads them with a single FillByItemList. Export counting is written through the generated
  ''' table adapter's own Update instead of ExportDataAdapter.
  ''' </summary>
  Public Sub AfterFillLegacy(ByVal sender As Library.Interfaces.IDataObject, ByVal e As Library.Events.DataObjectEventArgs)
    Try
      ' Only commands that include Statistiche as a child table are handled.
      If Not (e.Command.ChildTables.Contains("Statistiche")) Then Return

      ' TryCast gives Nothing for another dataset type; the Tables access then throws and lands in
      ' the outer Catch.
      Dim dsBreaksData As Datasets.cemfuDataSet = TryCast(e.Source, Datasets.cemfuDataSet)
      Dim sbSelection As StringBuilder = Nothing
      Dim nRows As Integer = 0

      For Each strTable As String In e.Command.ChildTables
        ' Statistiche itself is never treated as a child.
        If strTable = "Statistiche" Then Continue For
        If Not (dsBreaksData.Tables.Contains(strTable)) Then Continue For

        Dim dtChild As DataTable = dsBreaksData.Tables(strTable)
        Dim currRelation As Object = String.Format("FK_{0}_Statistiche", strTable)
        ' Tables without the FK_<table>_Statistiche relation are skipped.
        If Not (dtChild.ParentRelations.Contains(currRelation)) Then Continue For

        ' -------------------------------------------------------------------------------------------------------------------------------------------------------
        ' - se per il parent delle table breaks child trovate manca qualche referenza aggiungila alla lista o parent un esterno fill di tutti gli items mancanti
        ' -------------------------------------------------------------------------------------------------------------------------------------------------------
        If (dtChild.Rows.Count > 0 AndAlso dtChild.Columns.Contains("GUID")) Then
          ' Collects across all child tables, so one round trip covers the whole fill.
          For Each dr As DataRow In dtChild.Rows

            Dim currentTableBreakGUID As Guid = CType(dr("GUID"), Guid)
            ' Looks the parent up by Statistiche primary key with the child's GUID instead of
            ' following the relation.
            Dim dtCurrentBreakParent As Datasets.cemfuDataSet.StatisticheRow = dsBreaksData.Statistiche.FindByGUID(currentTableBreakGUID)
            If dtCurrentBreakParent Is Nothing Then
              ' Total missing across all tables, logged as the second figure.
              nRows += 1
              If sbSelection Is Nothing Then
                sbSelection = New StringBuilder(currentTableBreakGUID.ToString())
              Else
                sbSelection.Append(";")
                sbSelection.Append(currentTableBreakGUID.ToString())
              End If
            End If

          Next
        End If
        ' -------------------------------------------------------------------------------------------------------------------------------------------------------
      Next

      ' No missing parents means no adapter and no query.
      If Not (sbSelection Is Nothing) Then
        Dim strLogRes As String = "Loaded {0} Statistiche record of {1} row(s)"
        Dim nRowsLoaded As Integer = 0
        Dim sSelection As String = sbSelection.ToString()
        Using oAdpFoundRows = New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter()
          ' Without load parameters the fill appends to existing Statistiche rows.
          If e.Command.LoadParameters("Statistiche") Is Nothing Then
            oAdpFoundRows.ClearBeforeFill = False
          Else
            oAdpFoundRows.ClearBeforeFill = e.Command.LoadParameters("Statistiche").ClearBeforeFill
            oAdpFoundRows.GetAdapter().FillLoadOption = e.Command.LoadParameters("Statistiche").FillLoadOption
          End If

          ' One fill for the combined 'A;B;C' style list.
          nRowsLoaded = oAdpFoundRows.FillByItemList(dsBreaksData.Statistiche, sSelection, ";")
          proLog("AfterFill", sender, String.Format(strLogRes, nRowsLoaded, nRows))

          ' Export counting runs only when rows were loaded and proIsExportInterface accepts the
          ' command.
          If (nRowsLoaded > 0 AndAlso proIsExportInterface(e.Command)) Then
            Try
              ' Same LIKE filter as in AfterFill: rows whose GUID text occurs in the combined
              ' list.
              Dim sSelectionEx = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sSelection)
              Dim rowsModifiedCurrent() As Datasets.cemfuDataSet.StatisticheRow = dsBreaksData.Statistiche.Select(sSelectionEx)
              If Not (rowsModifiedCurrent Is Nothing) AndAlso rowsModifiedCurrent.Length > 0 Then
                Dim nUpdatedCurrent As Integer = 0
                ' The mask is switched so the second log line reports the export update.
                strLogRes = "Updated {0} Statistiche record of {1} exported row(s)"
                For Each rEx As Datasets.cemfuDataSet.StatisticheRow In rowsModifiedCurrent
                  If Not (rEx.IsContatoreEsportazioniNull) Then
                    ' One more export: 4 becomes 5, and Null becomes 1 below.
                    rEx.ContatoreEsportazioni += 1
                  Else
                    rEx.ContatoreEsportazioni = 1
                  End If
                Next

                ' Writes through the generated adapter's Update; its command text is not changed
                ' here.
                nUpdatedCurrent = oAdpFoundRows.Update(rowsModifiedCurrent)
                proLog("AfterFill", sender, String.Format(strLogRes, nUpdatedCurrent, rowsModifiedCurrent.Length))
              End If

            Catch ex As Exception
              ' An export-count failure is logged on its own, after the load result was already
              ' logged.
              Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
          End If
        End Using
      End If

    Catch ex As Exception
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Sends modified and then deleted Statistiche rows through the generated table adapter, without
  ''' an explicit connection or transaction here. Each result is logged without a total.
  ''' </summary>
  Public Sub AfterUpdateLegacy(ByVal sender As Library.Interfaces.IDataObject, ByVal e As Library.Events.DataObjectEventArgs)
    Try
      If Not (e.Command.ChildTables.Contains("Statistiche")) Then Return

      ' TryCast gives Nothing for another dataset type, and the Select below then throws into the
      ' Catch.
      Dim dsUpdated As Datasets.cemfuDataSet = TryCast(e.Source, Datasets.cemfuDataSet)
      Using oAdp As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter()
        Dim nRows As Integer = -1

        ' Modified rows first, using the adapter's UpdateCommand.
        nRows = oAdp.Update(dsUpdated.Statistiche.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
        proLog("AfterUpdate", sender, String.Format("UPDATE Statistiche record returned {0}", nRows))

        ' Then the rows marked deleted, using the adapter's DeleteCommand.
        nRows = oAdp.Update(dsUpdated.Statistiche.Select(String.Empty, String.Empty, DataViewRowState.Deleted))
        proLog("AfterUpdate", sender, String.Format("DELETE Statistiche record returned {0}", nRows))
      End Using

    Catch ex As Exception
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Per-row variant of BeforeUpdate. A missing parent is added to the table and written at once
  ''' with its own adapter Update call, and existing parents only get Null fields filled and
  ''' counters bumped. A child row that fails is logged without stopping the rest.
  ''' </summary>
  Public Sub BeforeUpdateLegacy(ByVal sender As Library.Interfaces.IDataObject, ByVal e As Library.Events.DataObjectEventArgs)
    Try
      If Not (e.Command.ChildTables.Contains("Statistiche")) Then Return

      Dim dsUpdated As Datasets.cemfuDataSet = TryCast(e.Source, Datasets.cemfuDataSet)
      ' Import detection through proIsImportInterface rather than the helper used by BeforeUpdate.
      Dim bIsImportInterface As Boolean = proIsImportInterface(e.Command)

      ' Outer progress bar, one step per child table name.
      Dim guidTab As Guid = Framework.App.BaseApp.Current.GlobalLogger.PushProgressBar("Update", e.Command.ChildTables.Count)
      For Each strTable As String In e.Command.ChildTables

        ' - **************************************************************************************************************************************************************************************************
        Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidTab, String.Format(Constants.UPDATESTATSCOMMAND_MASK, strTable))
        ' - **************************************************************************************************************************************************************************************************

        If strTable <> "Statistiche" AndAlso dsUpdated.Tables.Contains(strTable) Then

          ' Child table present in the dataset and other than Statistiche.
          Dim dtBreak As DataTable = dsUpdated.Tables(strTable)
          ' Relation name by convention, e.g. FK_X_Statistiche for table X.
          Dim currRelation As Object = String.Format("FK_{0}_Statistiche", strTable)
          If dtBreak.ParentRelations.Contains(currRelation) AndAlso dtBreak.Columns.Contains("GUID") AndAlso dtBreak.Rows.Count > 0 Then
            ' Example output: 'INSERT Statistiche record X.<guid> returned 1'.
            Const sLogBreaksMask = "{0} Statistiche record {1}.{2} returned {3}"

            ' A fresh adapter per child table, disposed after its rows.
            Using oAdp As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter()
              ' Swaps in the full-overwrite UPDATE text from the constructor for this adapter
              ' instance.
              oAdp.GetAdapter().UpdateCommand.CommandText = sAlternativeUpdateCommand

              ' - **************************************************************************************************************************************************************************************************
              Dim guidTableBreakGUID As Guid = Framework.App.BaseApp.Current.GlobalLogger.PushProgressBar("Update", dtBreak.Rows.Count, String.Format(Constants.UPDATECOMMAND_MASK, "Statistiche"))
              ' - **************************************************************************************************************************************************************************************************
              For Each dr As DataRow In dtBreak.Rows
                ' Unchanged child rows leave their parent alone.
                If dr.RowState <> DataRowState.Unchanged Then
                  Try

                    Dim dsBreak As Datasets.cemfuDataSet.StatisticheRow

                    ' - Spostiamo la logica nel giro sui child per garantire l'inserimento dei child se manca il parent su web diretto senza update del parent --- (start)
                    If dr.RowState <> DataRowState.Deleted Then
                      ' Current GUID of an added or modified child.
                      Dim currentTableBreakGUID As Guid = CType(dr("GUID"), Guid)

                      ' TableBreakParent is not Optional to child: insert it if missed (anomaly cases only at the ok work is in update parent table)
                      Dim dtCurrentBreakParent As Datasets.cemfuDataSet.StatisticheRow = dr.GetParentRow(currRelation)
                      ' Stays 0 unless a new parent is written below.
                      Dim nBreakInserted As Integer = 0
                      dsBreak = CType(dtCurrentBreakParent, Datasets.cemfuDataSet.StatisticheRow)

                      If dsBreak Is Nothing Then
                        ' Rows.Add with a one-element array fills only the first column, so this
                        ' depends on GUID being the first column of Statistiche. The other columns
                        ' start Null and are filled below, and the row is Added immediately.
                        dsBreak = CType(dsUpdated.Statistiche.Rows.Add(New Object() {currentTableBreakGUID}), Datasets.cemfuDataSet.StatisticheRow)
                      End If

                      ' Only Null fields are filled, so an existing parent keeps its creation
                      ' time.
                      If dsBreak.IsdtCreazioneNull Then
                        dsBreak.dtCreazione = Now
                      End If

                      ' A Null export counter starts at 0; a set one is kept.
                      If dsBreak.IsContatoreEsportazioniNull Then
                        dsBreak.ContatoreEsportazioni = 0
                      End If

                      ' Imports bump the counter, with Null becoming 1; other commands only turn a
                      ' Null into 0.
                      If bIsImportInterface Then
                        If dsBreak.IsContatoreImportazioniNull Then
                          dsBreak.ContatoreImportazioni = 1
                        Else
                          dsBreak.ContatoreImportazioni += 1
                        End If
                      ElseIf dsBreak.IsContatoreImportazioniNull Then
                        dsBreak.ContatoreImportazioni = 0
                      End If

                      ' Null gives 0, otherwise +1: a new row starts at 0 and 3 becomes 4.
                      If dsBreak.IsContatoreModificheNull Then
                        dsBreak.ContatoreModifiche = 0
                      Else
                        dsBreak.ContatoreModifiche += 1
                      End If

                      ' A blank creator counts as missing, so '  ' is also replaced by sUserCI.
                      If dsBreak.IsUtenteCreazioneCINull OrElse String.IsNullOrEmpty(dsBreak.UtenteCreazioneCI.Trim) Then
                        dsBreak.UtenteCreazioneCI = sUserCI
                      End If

                      ' The source table is set only when still Null.
                      If dsBreak.IsTabellaNull Then
                        dsBreak.Tabella = strTable
                      End If

                      ' Timestamp and modifying user are refreshed for every handled parent.
                      dsBreak.dtModifica = Now
                      dsBreak.UtenteModificaCI = sUserCI

                      ' Only a parent created in this pass is written here, one row per call. A
                      ' modified existing parent is left Modified in the dataset.
                      If (dsBreak.RowState = DataRowState.Added) Then
                        ' Writes the single new row through the generated adapter.
                        nBreakInserted = oAdp.Update(dsBreak)
                        proLog("BeforeUpdate", sender, String.Format(sLogBreaksMask, "INSERT", strTable, currentTableBreakGUID, nBreakInserted))
                      End If
                    Else
                      ' A deleted row has no current version, so the GUID is read from Original.
                      Dim currentTableBreakChildGUID As Guid = CType(dr("GUID", DataRowVersion.Original), Guid)

                      ' ChildRefParentDeleted
                      dsBreak = dsUpdated.Statistiche.FindByGUID(currentTableBreakChildGUID)
                      ' Marks the matching parent deleted if it is in the dataset; nothing happens
                      ' when it is not loaded.
                      If Not (dsBreak Is Nothing) Then
                        dsBreak.Delete()
                      End If
                    End If
                    ' - Spostiamo la logica nel giro sui child per garantire l'inserimento dei child se manca il parent su web diretto senza update del parent --- (end)

                  Catch ex As Exception
                    ' Per-row catch: the remaining child rows are still processed.
                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                  End Try
                End If

                ' - **************************************************************************************************************************************************************************************************
                Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidTableBreakGUID, String.Format(Constants.UPDATECOMMAND_MASK, "Statistiche"), 1)
                ' - **************************************************************************************************************************************************************************************************
              Next
              ' - **************************************************************************************************************************************************************************************************
              Framework.App.BaseApp.Current.GlobalLogger.PopProgressBar(guidTableBreakGUID)
              ' - **************************************************************************************************************************************************************************************************
            End Using
          End If
        End If

        ' - **************************************************************************************************************************************************************************************************
        Framework.App.BaseApp.Current.GlobalLogger.LogProgressBar(guidTab, String.Format(Constants.UPDATESTATSCOMMAND_MASK, strTable), 1)
        ' - **************************************************************************************************************************************************************************************************
      Next
      ' - **************************************************************************************************************************************************************************************************
      Framework.App.BaseApp.Current.GlobalLogger.PopProgressBar(guidTab)
      ' - **************************************************************************************************************************************************************************************************

    Catch ex As Exception
      ' Any other failure is logged and the update goes on.
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub
#End Region

End Class
