' Hooks export work into command execution for six data objects by returning BeforeExecute and
' AfterExecute for any non-null, uncanceled command. Both handlers act only on export-interface
' commands, and they record failures in the command's LastException instead of throwing. OneByOne
' picks the mode. Bulk mode fills export configuration and one table into a cemfuDataSet on each
' execution, then saves once the last progress item is reached. One-by-one mode runs an index
' command, then fills and writes each indexed record on its own. OperationState goes to
' ProcessingData before filling, to ProcessingFile around the final save, then to SubNew.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.DataObjectCommand
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Macchine.Datasets

''' <summary>
''' Each attribute names, by full type name, one data object type that this companion is declared
''' for.
''' </summary>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doNorma")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doRequisito")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doCartello")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doPericolo")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doFascicoloTecnico")>
Public Class comExportCompanion
    Implements IDataObjectCompanion

    ''' <summary>
    ''' Returns Nothing for every command, so no handler is supplied before a fill; the update and
    ''' after-fill hooks below return Nothing in the same way.
    ''' </summary>
    Public ReadOnly Property BeforeFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeFillDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BeforeUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeUpdateDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Supplies BeforeExecute only for a non-null command that is not yet canceled; a command
    ''' already canceled at this point gets no handler at all.
    ''' </summary>
    Public ReadOnly Property BeforeExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.BeforeExecuteDelegate
        Get
            If (command IsNot Nothing AndAlso Not command.Canceled) Then
                Return AddressOf BeforeExecute
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterFillDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterUpdateDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the before hook: AfterExecute is returned only for a non-null,
    ''' uncanceled command.
    ''' </summary>
    Public ReadOnly Property AfterExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements IDataObjectCompanion.AfterExecuteDelegate
        Get
            If (command IsNot Nothing AndAlso Not command.Canceled) Then
                Return AddressOf AfterExecute
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Any delegate name starting with "before", in any letter case, gets 2, and every other name
    ''' gets 253. For example, "BeforeExecuteDelegate" gives 2 and "AfterExecuteDelegate" gives 253.
    ''' A null name throws on ToLowerInvariant.
    ''' </summary>
    Public ReadOnly Property Order(sDelegateName As String) As Byte Implements IDataObjectCompanion.Order
        Get
            If sDelegateName.ToLowerInvariant.StartsWith("before") Then
                Return 2
            Else
                Return 253
            End If
        End Get
    End Property

    ''' <summary>
    ''' Writes the export file after the command has run. Commands that are not export interfaces
    ''' are ignored. In bulk mode the save waits for the last progress item; in one-by-one mode
    ''' every execution saves.
    ''' </summary>
    Public Sub AfterExecute(sender As IDataObject, e As DataObjectEventArgs)

        If DataObjectCommandHelper.IsExportInterface(e.Command) Then
            Try
                Dim oExportInterface = DirectCast(e.Command, ICommandExporter)

                If Not oExportInterface.OneByOne Then
                    ' BeforeExecute advances ItemCurrent in bulk mode. With ItemCount 3, the first
                    ' two executions skip saving, and the third saves because 3 >= 3. An ItemCount
                    ' that was defaulted to 1 saves on the first execution.
                    If (e.Command.Progress.ItemCurrent >= e.Command.Progress.ItemCount) Then
                        ' The state goes to ProcessingFile around the save and back to SubNew
                        ' afterward. If SaveFile throws, the state stays ProcessingFile.
                        oExportInterface.OperationState = enImpExpOperationState.ProcessingFile
                        '  Salvo la tabella di configurazione
                        oExportInterface.SaveFile()
                        oExportInterface.OperationState = enImpExpOperationState.SubNew
                    End If
                Else
                    ' In one-by-one mode, BeforeExecute has already written each record with
                    ' SaveFile(row); this parameterless save still runs after every execution.
                    oExportInterface.OperationState = enImpExpOperationState.ProcessingFile
                    '  Salvo la tabella di configurazione
                    oExportInterface.SaveFile()
                    oExportInterface.OperationState = enImpExpOperationState.SubNew
                End If

            Catch ex As Exception
                ' Exceptions from the cast or from the save are stored on the command rather than
                ' rethrown.
                e.Command.LastException = ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prepares export data before the command runs, using the first name in ChildTables as the
    ''' table to export. "Statistiche" is skipped entirely. Bulk mode adds configuration rows, fills
    ''' the table into one cemfuDataSet and advances ItemCurrent. One-by-one mode widens the
    ''' command's child tables, runs an index command on a copy, then fills and writes each record
    ''' the index lists. Any exception that escapes ends up in LastException.
    ''' </summary>
    Public Sub BeforeExecute(sender As IDataObject, e As DataObjectEventArgs)

        Dim strErrorMessage As String

        If DataObjectCommandHelper.IsExportInterface(e.Command) Then
            Try
                Dim oExportInterface = DirectCast(e.Command, ICommandExporter)
                Dim strTable = e.Command.ChildTables.Item(0)

                ' Statistiche returns before the state changes to ProcessingData and before any rows
                ' are added.
                If strTable = "Statistiche" Then
                    Return
                End If

                oExportInterface.OperationState = enImpExpOperationState.ProcessingData

                If Not oExportInterface.OneByOne Then
                    Dim impExpDs As cemfuDataSet
                    ' The source dataset falls back to the command's dsExternal when e.Source is
                    ' Nothing. CType throws if the object is a DataSet of another type, and that
                    ' exception is recorded on the command.
                    impExpDs = CType(e.Source, cemfuDataSet)
                    If impExpDs Is Nothing Then
                        impExpDs = CType(oExportInterface.dsExternal, cemfuDataSet)
                    End If

                    ' An unset count of 0 becomes 1, so a single bulk execution counts as complete
                    ' when AfterExecute compares ItemCurrent with ItemCount.
                    If e.Command.Progress.ItemCount = 0 Then
                        e.Command.Progress.ItemCount = 1
                    End If

                    BaseApp.Current.GlobalLogger.LogFirstProgressBar("Export", BaseApp.GetString("Esportazione elemento in corso..."), 0)
                    ' The Boolean result is not checked: a configuration failure is only logged as
                    ' a warning, and the table fill still runs.
                    priAddExportConfig(impExpDs, oExportInterface)

                    ' With no factory, or with a canceled command, nothing is filled, but
                    ' ItemCurrent is still advanced below.
                    Dim fact = sender.FactoryParent
                    If fact IsNot Nothing AndAlso Not e.Command.Canceled Then
                        Dim child As IDataObject(Of DataSet) = Nothing
                        ' A failed create is logged as Critical and the table is skipped. A
                        ' failed fill is logged as Fatal. Neither sets LastException, so
                        ' the file is still saved later.
                        Try
                            child = fact.Create(Of DataSet)(strTable)
                        Catch ex As Exception
                            child = Nothing
                            strErrorMessage = String.Format("BeforeExport: cannot create istance for '{0}'", strTable)
                            BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.Critical, strErrorMessage, ex)
                        Finally
                            If child IsNot Nothing Then
                                Try
                                    ' For table Norma, the fill receives a copy of the command
                                    ' labelled "SyncForExport-Norma".
                                    Dim syncForExportLog = $"SyncForExport-{strTable}"
                                    Dim labelForSync = e.Command.GetCopy(syncForExportLog)
                                    child.Fill(impExpDs, labelForSync)
                                Catch ex As Exception
                                    strErrorMessage = String.Format("BeforeExport: cannot fill '{0}'", strTable)
                                    BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.Fatal, strErrorMessage, ex)
                                End Try
                            End If
                        End Try
                    End If

                    'Aggiorno l'avanzamento dell'esportazione
                    e.Command.Progress.ItemCurrent += 1
                    BaseApp.Current.GlobalLogger.LogFirstProgressBar("Export", BaseApp.GetString("Esportazione elemento terminata"), 1)
                Else
                    Dim index As Integer = 0

                    ' Before the index runs, the command's child tables are widened for tables
                    ' present in e.Source. Norma adds only Requisito, while any other table adds
                    ' all of its related child tables recursively through priAddChildTables.
                    If e.Source.Tables.Contains(strTable) Then
                        If strTable = "Norma" Then
                            e.Command.ChildTables.Add("Requisito")
                        Else
                            Dim tableCurrent As DataTable = e.Source.Tables.Item(strTable)
                            index += priAddChildTables(tableCurrent, e.Source, e.Command)
                        End If
                    End If

                    Dim fact = sender.FactoryParent
                    If fact IsNot Nothing AndAlso Not e.Command.Canceled Then
                        ' The copy is labelled "FillIndex" and shares the same Progress and key.
                        ' Its ReturnValue is then checked for a clIndexDataset whose IndexTable
                        ' lists TableName and GUID pairs.
                        Dim command = e.Command.GetCopy("FillIndex", e.Command.Progress, e.Command.KeyValue)
                        ' One progress level, sized to the copy's child-table count, is pushed for
                        ' the index run and popped right after it.
                        e.Command.Progress.PushProgressBar(command.ChildTables.Count)
                        e.Command.Progress.UpdateProgressBar(String.Format(FILLINDEX_MASK, String.Empty))

                        Dim child = fact.Create(Of DataSet)(strTable)
                        child.Execute(e.Source, command)
                        e.Command.Progress.PopProgressBar()
                        e.Command.Progress.Level = 0            'Un comando innestato potrobbe lasciare avanzamenti instabili
                        ' Records are filled and written only when the command is not canceled,
                        ' the result is a clIndexDataset and the index command recorded no
                        ' exception. Otherwise nothing is written.
                        If Not e.Command.Canceled AndAlso
                                command.ReturnValue IsNot Nothing AndAlso
                                    TypeOf command.ReturnValue Is clIndexDataset AndAlso
                                    command.LastException Is Nothing Then

                            Dim indexDs = DirectCast(command.ReturnValue, clIndexDataset) 'indexDs = indice da esportare

                            ' Caches one data object per table name, so an index of 50 rows spread
                            ' over 3 tables creates only 3 data objects.
                            Dim toDataObjectDictionary As New Dictionary(Of String, IDataObject(Of DataSet))

                            Dim totalKey = indexDs.IndexTable.Rows.Count
                            e.Command.Progress.PushProgressBar(totalKey)

                            For Each row As DataRow In indexDs.IndexTable.Rows
                                Dim toTable = row("TableName").ToString
                                Dim toKeyValue = CType(row("GUID"), Guid)
                                ' For example, table Requisito with key g gives the label
                                ' "SyncForExport-Requisito(g)".
                                Dim toLabel As String = String.Format("SyncForExport-{0}({1})", toTable, toKeyValue.ToString)

                                If Not toDataObjectDictionary.ContainsKey(toTable) Then
                                    toDataObjectDictionary.Add(toTable, DirectCast(fact.Create(toTable), IDataObject(Of DataSet)))
                                End If
                                child = toDataObjectDictionary.Item(toTable)

                                e.Command.Progress.UpdateProgressBar(String.Format(FILLCOMMAND_MASK, toTable), 0)
                                ' Each record gets its own command keyed by its GUID, with KeyType
                                ' Item and ClearBeforeFill set, and fills just that record into
                                ' e.Source. Using disposes the command after the fill.
                                Using oDo As New DataObjectCommand(toLabel, toKeyValue, {toTable})
                                    oDo.KeyType = enKeyType.Item
                                    oDo.LoadParameters(String.Empty).ClearBeforeFill = True
                                    child.Fill(e.Source, oDo)
                                End Using

                                ' Rows.Find by GUID needs a primary key on the target table and
                                ' throws without one. A record that the fill did not bring in is
                                ' simply not written.
                                Dim row2 As DataRow = e.Source.Tables(toTable).Rows.Find(toKeyValue)
                                If row2 IsNot Nothing Then
                                    '  Scrivo riga
                                    oExportInterface.SaveFile(row2)
                                End If
                                e.Command.Progress.UpdateProgressBar(String.Format(FILLCOMMAND_MASK, toTable), 1)
                            Next
                            e.Command.Progress.PopProgressBar()
                        End If
                    End If
                End If

            Catch ex As Exception
                e.Command.LastException = ex
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Fills fraVersione through its table adapter and appends one UtenteConfigurazione row per
    ''' exported parameter. ExportConfig("*") yields the comma-separated names, and
    ''' ExportConfig(name) yields each value. Rows get sequential IDs from 1, a new GUID and a null
    ''' GUIDP_Utente, so "A,B" gives A with ID 1 and B with ID 2. Returns False only when an
    ''' exception escapes, after logging it as a warning. Neither ByRef argument is reassigned.
    ''' </summary>
    Private Function priAddExportConfig(ByRef dsCEM As cemfuDataSet, ByRef cmdExportInterface As ICommandExporter) As Boolean
        Dim returnValue As Boolean = True

        Try
            '  Fillo la tabella fraVersione
            Using fraVersione = New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.fraVersioneTableAdapter

                fraVersione.Fill(dsCEM.fraVersione)

            End Using
            '  Leggo l'elenco dei parametri esportati
            Dim strExportConfig = cmdExportInterface.ExportConfig("*")
            If Not String.IsNullOrEmpty(strExportConfig) Then
                ' Names are not trimmed, so a space after a comma stays part of the next parameter
                ' name.
                Dim strParameterList = strExportConfig.Split(","c)
                Dim ID = 1

                For Each strParameter As String In strParameterList
                    Dim Value = cmdExportInterface.ExportConfig(strParameter)
                    Dim utenteConfigurazioneRow = dsCEM.UtenteConfigurazione.NewUtenteConfigurazioneRow()

                    utenteConfigurazioneRow.Dato = strParameter
                    utenteConfigurazioneRow.GUID = Guid.NewGuid
                    utenteConfigurazioneRow.SetGUIDP_UtenteNull()
                    utenteConfigurazioneRow.ID = ID
                    utenteConfigurazioneRow.Valore = Value

                    dsCEM.UtenteConfigurazione.AddUtenteConfigurazioneRow(utenteConfigurazioneRow)

                    ' Two parameters also change fraVersione. IgnoreSYSField "ALL" nulls
                    ' dtCreazione on the first row only, and a non-empty DatabaseInternalCode sets
                    ' Prodotto on every row. A failure here is logged and the loop goes on, with
                    ' the configuration row already added.
                    Try
                        If strParameter = "CEM464.import:config.IgnoreSYSField" AndAlso Value = "ALL" Then
                            If dsCEM.fraVersione.Rows.Count > 0 Then
                                DirectCast(dsCEM.fraVersione.Rows(0), cemfuDataSet.fraVersioneRow).SetdtCreazioneNull()
                            End If
                        ElseIf strParameter = "CEM471.import:config.DatabaseInternalCode" AndAlso Not String.IsNullOrEmpty(Value) Then
                            For Each rowFraVersion As cemfuDataSet.fraVersioneRow In dsCEM.fraVersione.Rows
                                rowFraVersion.Prodotto = Value
                            Next
                        End If

                    Catch exIfConfiguration As Exception
                        BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.Warning, exIfConfiguration)
                    End Try

                    ID += 1
                Next
            End If

            returnValue = True

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.Warning, ex)
            returnValue = False
        End Try

        Return returnValue
    End Function
    ''' <summary>
    ''' Walks the table's child relations depth-first and returns how many table names it added.
    ''' Each child table that is present in ds and not yet in command.ChildTables is appended. For
    ''' A→B→C with all tables present, it adds B, then C, and returns 2. The Contains check keeps
    ''' names unique and stops cycles.
    ''' </summary>
    Private Function priAddChildTables(table As DataTable, ds As DataSet, command As DataObjectCommand) As Integer
        Dim returnValue As Integer = 0

        For Each r As DataRelation In table.ChildRelations
            Using t = r.ChildTable
                If ds.Tables.Contains(t.TableName) Then
                    If Not command.ChildTables.Contains(t.TableName) Then
                        command.ChildTables.Add(t.TableName)
                        returnValue += 1
                        returnValue += priAddChildTables(t, ds, command)
                    End If
                End If
            End Using
        Next

        Return returnValue
    End Function

    ''' <summary>
    ''' Does the same export preparation as BeforeExecute, with different edge handling.
    ''' Cancellation is checked only once, at the start. "Statistiche" still gets configuration rows
    ''' and a progress step in bulk mode, and still runs the index command in one-by-one mode. The
    ''' index loop ignores cancellation and any exception recorded by the index command.
    ''' </summary>
    Public Sub BeforeExecuteLegacy(sender As IDataObject, e As DataObjectEventArgs)

        Dim toTable As String

        If DataObjectCommandHelper.IsExportInterface(e.Command) Then
            Try
                Dim exi = DirectCast(e.Command, ICommandExporter)
                ' Later steps do not check cancellation again, so a cancel raised while filling
                ' does not stop the index loop.
                If exi IsNot Nothing And Not e.Command.Canceled Then

                    If Not exi.OneByOne Then
                        Dim impExpDs As cemfuDataSet = Nothing

                        If e.Command.Progress.ItemCount = 0 Then
                            e.Command.Progress.ItemCount = 1
                        End If

                        exi.OperationState = enImpExpOperationState.ProcessingData

                        If e.Source Is Nothing Then
                            impExpDs = CType(exi.dsExternal, cemfuDataSet)
                        Else
                            impExpDs = CType(e.Source, cemfuDataSet)
                        End If

                        '  Fillo la tabella fraVersione
                        Using fraVersione = New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.fraVersioneTableAdapter

                            fraVersione.Fill(impExpDs.fraVersione)

                        End Using
                        '  Leggo l'elenco dei parametri esportati
                        Dim strExportConfig = exi.ExportConfig("*")
                        If Not String.IsNullOrEmpty(strExportConfig) Then
                            Dim arrExportParameters = strExportConfig.Split(","c)
                            Dim ID = 1

                            For Each strExportParameter As String In arrExportParameters
                                Dim strexportConfigValue = exi.ExportConfig(strExportParameter)
                                Dim newRow = impExpDs.UtenteConfigurazione.NewUtenteConfigurazioneRow

                                newRow.Dato = strExportParameter
                                newRow.GUID = Guid.NewGuid
                                newRow.SetGUIDP_UtenteNull()
                                newRow.ID = ID
                                newRow.Valore = strexportConfigValue

                                impExpDs.UtenteConfigurazione.AddUtenteConfigurazioneRow(newRow)

                                Try
                                    If strExportParameter = "CEM464.import:config.IgnoreSYSField" AndAlso strexportConfigValue = "ALL" Then
                                        If impExpDs.fraVersione.Rows.Count > 0 Then
                                            DirectCast(impExpDs.fraVersione.Rows(0), cemfuDataSet.fraVersioneRow).SetdtCreazioneNull()
                                        End If
                                    ElseIf strExportParameter = "CEM471.import:config.DatabaseInternalCode" AndAlso Not String.IsNullOrEmpty(strexportConfigValue) Then
                                        For Each rowFraVersion As cemfuDataSet.fraVersioneRow In impExpDs.fraVersione.Rows
                                            rowFraVersion.Prodotto = strexportConfigValue
                                        Next
                                    End If

                                Catch exIfConfiguration As Exception
                                    ' Logged without the "Export" category and Warning severity
                                    ' that priAddExportConfig uses for the same failure.
                                    BaseApp.Current.GlobalLogger.Append(exIfConfiguration)
                                End Try

                                ID = ID + 1
                            Next
                        End If

                        ' Configuration rows are added before this test, so for "Statistiche" only
                        ' the table fill is skipped, and ItemCurrent still advances.
                        toTable = e.Command.ChildTables.Item(0)
                        If toTable <> "Statistiche" Then
                            Dim fact = sender.FactoryParent
                            If fact IsNot Nothing Then
                                Dim child As IDataObject(Of DataSet) = Nothing
                                Try
                                    child = fact.Create(Of DataSet)(toTable)
                                Catch ex As Exception
                                    child = Nothing
                                    Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Critical,
                                        String.Format("BeforeExport: cannot create istance for '{0}'", toTable), ex)
                                End Try
                                If child IsNot Nothing Then
                                    Try
                                        Dim synkForExportLabel As String = String.Concat("SyncForExport-", toTable)
                                        Dim labelForSync As DataObjectCommand = e.Command.GetCopy(synkForExportLabel)
                                        child.Fill(impExpDs, labelForSync)
                                    Catch ex As Exception
                                        Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Fatal,
                                            String.Format("BeforeExport: cannot fill '{0}'", toTable), ex)
                                    End Try
                                End If
                            End If
                        End If

                        'Aggiorno l'avanzamento dell'esportazione
                        e.Command.Progress.ItemCurrent += 1

                    Else
                        exi.OperationState = enImpExpOperationState.ProcessingData

                        Dim index As Integer = 0

                        toTable = e.Command.ChildTables.Item(0)

                        ' Here "Statistiche" only skips the child-table expansion; the index
                        ' command below is still created and run for it.
                        If toTable <> "Statistiche" AndAlso e.Source.Tables.Contains(toTable) Then
                            If toTable = "Norma" Then
                                e.Command.ChildTables.Add("Requisito")
                            Else
                                Dim tableCurrent As DataTable = e.Source.Tables.Item(toTable)
                                index += priAddChildTables(tableCurrent, e.Source, e.Command)
                            End If
                        End If

                        Dim fact = sender.FactoryParent
                        If fact IsNot Nothing Then
                            Dim command = e.Command.GetCopy("FillIndex", e.Command.Progress, e.Command.KeyValue)
                            e.Command.Progress.PushProgressBar(command.ChildTables.Count)
                            e.Command.Progress.UpdateProgressBar(String.Format(FILLINDEX_MASK, String.Empty))
                            Dim child = fact.Create(Of DataSet)(toTable)
                            child.Execute(e.Source, command)
                            e.Command.Progress.PopProgressBar()
                            e.Command.Progress.Level = 0            'Un comando innestato potrobbe lasciare avanzamenti instabili
                            ' Only the result type is checked, so the records are written even
                            ' when the index command recorded an exception.
                            If command.ReturnValue IsNot Nothing AndAlso
                                TypeOf command.ReturnValue Is clIndexDataset Then

                                Dim indexDs = DirectCast(command.ReturnValue, clIndexDataset) 'indexDs = indice da esportare

                                Dim toDataObjectDictionary As New Dictionary(Of String, IDataObject(Of DataSet))

                                Dim totalKey = indexDs.IndexTable.Rows.Count
                                e.Command.Progress.PushProgressBar(totalKey)

                                For Each row As DataRow In indexDs.IndexTable.Rows

                                    ' toTable is overwritten on each row, so the label, the fill
                                    ' and the Find all use the indexed table rather than the first
                                    ' child table.
                                    toTable = row.Item("TableName").ToString
                                    If Not toDataObjectDictionary.ContainsKey(toTable) Then
                                        toDataObjectDictionary.Add(toTable, DirectCast(fact.Create(toTable), IDataObject(Of DataSet)))
                                    End If
                                    child = toDataObjectDictionary.Item(toTable)

                                    Dim toKeyValue = CType(row.Item("GUID"), Guid)
                                    Dim toLabel As String = String.Format("SyncForExport-{0}({1})", toTable, toKeyValue.ToString)
                                    e.Command.Progress.UpdateProgressBar(String.Format(FILLCOMMAND_MASK, toTable), 0)
                                    ' The key type keeps its default here, whereas
                                    ' BeforeExecute sets Item.
                                    Using cmdi As New DataObjectCommand(toLabel, toKeyValue, {toTable})
                                        cmdi.LoadParameters(String.Empty).ClearBeforeFill = True
                                        child.Fill(e.Source, cmdi)
                                    End Using
                                    Dim row2 As DataRow = e.Source.Tables(toTable).Rows.Find(toKeyValue)

                                    If row2 IsNot Nothing Then
                                        '  Scrivo riga
                                        exi.SaveFile(row2)
                                    End If
                                    e.Command.Progress.UpdateProgressBar(String.Format(FILLCOMMAND_MASK, toTable), 1)
                                Next
                                e.Command.Progress.PopProgressBar()
                            End If
                        End If
                    End If

                End If
            Catch ex As Exception
                e.Command.LastException = ex
            End Try
        End If
    End Sub
End Class
