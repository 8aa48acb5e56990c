Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Macchine.Datasets

''' <summary>
''' Each attribute names a data object type by its full name as a plain string, so a misspelt or
''' renamed type is not caught at compile time.
''' </summary>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doAzienda")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doMacchina")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doProgetto")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doFascicoloTecnico")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVR")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doUtente")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doNorma")>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doPericolo")>
Public Class comCloneCompanion
    Implements Interfaces.IDataObjectCompanion

#Region " PROPERTIES "

    ''' <summary>
    ''' Built on first read of ParentColumns and kept for the life of this instance; it holds
    ''' upper-case "TABLE.COLUMN" keys.
    ''' </summary>
    Private lisParentColumns As List(Of String)
    ''' <summary>
    ''' Created by the first GetCounter call and then reused for every later lookup on this
    ''' instance.
    ''' </summary>
    Private cCounter As clContatore

#End Region
    ''' <summary>
    ''' The fill and update hooks are not used. This getter and the three other fill and update
    ''' getters return Nothing for every command, so only the execute pair ever hands out a handler.
    ''' </summary>
    Public ReadOnly Property BeforeFillDelegate(command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeFillDelegate
        Get

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BeforeUpdateDelegate(command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeUpdateDelegate
        Get

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Hands out BeforeExecute only for a live, non-canceled command. BeforeExecute then filters
    ''' again with IsClone, so other commands reach it but pass through untouched.
    ''' </summary>
    Public ReadOnly Property BeforeExecuteDelegate(command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeExecuteDelegate
        Get
            If command Is Nothing Then Return Nothing
            If command.Canceled = True Then Return Nothing

            Return AddressOf BeforeExecute
        End Get
    End Property

    Public ReadOnly Property AfterFillDelegate(command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterFillDelegate
        Get

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AfterUpdateDelegate(command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterUpdateDelegate
        Get

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Mirrors BeforeExecuteDelegate: a Nothing or already canceled command gets no handler, so no
    ''' copying or saving starts after a cancel.
    ''' </summary>
    Public ReadOnly Property AfterExecuteDelegate(command As DataObjectCommand) As Events.DataObjectEventHandler(Of Events.DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterExecuteDelegate
        Get
            If command Is Nothing Then Return Nothing
            If command.Canceled = True Then Return Nothing

            Return AddressOf AfterExecute
        End Get
    End Property

    ''' <summary>
    ''' Compares a lower-cased copy of the name, so "BeforeExecuteDelegate" and "beforefill" both
    ''' start with "before" and get 2, while every other name, such as "AfterExecuteDelegate", gets
    ''' &amp;HFD.
    ''' </summary>
    Public ReadOnly Property [Order](sDelegateName As String) As Byte Implements Interfaces.IDataObjectCompanion.Order
        Get
            If sDelegateName.ToLowerInvariant.StartsWith("before") Then
                Return 2
            Else
                Return &HFD
            End If

        End Get
    End Property

    ''' <summary>
    ''' Second half of a clone. It copies the rows of the first child table into the dataset filled
    ''' by BeforeExecute, either the explicit rows configured for the command or the row found by
    ''' KeyValue. When anything was copied and the command is neither canceled nor a simulation, it
    ''' saves every child table except Statistiche through its own data object. Errors do not
    ''' propagate; they end up in e.Command.LastException.
    ''' </summary>
    Public Sub AfterExecute(sender As Interfaces.IDataObject, e As Events.DataObjectEventArgs)
        ' Only clone commands are processed; any other command leaves the dataset exactly as it
        ' came.
        If DataObjectCommandHelper.IsClone(e.Command) = True Then
            Try

                ' cmd.Parent is the typed clone command wrapped by the helper, and the Using block
                ' disposes the helper when the work ends or an exception leaves it.
                Using cmd As New DataObjectCommandHelper(Of DataObjectCommandClone)(e.Command)
                    Dim i As Integer = 0
                    ' The first entry of ChildTables is treated as the table of the record being
                    ' cloned, the same choice BeforeExecute makes, so both halves work on the same
                    ' root table.
                    Dim sChildTableName As String = CType(cmd.Parent, DataObjectCommand).ChildTables(0)
                    Dim ds As cemfuDataSet = e.Source

                    ' The operation state moves from LoadingDB (BeforeExecute) through
                    ' ProcessingData and SavingDB to Completed, so an observer of OperationState
                    ' can tell which phase stopped.
                    cmd.Parent.OperationState = enCloneOperationState.ProcessingData
                    BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.COPYINGCOMMAND_MASK, "record"), 0, 1)

                    ' When the root is "Statistiche" or missing from the dataset, nothing is
                    ' copied, i stays 0 and the save step is skipped, yet the state still becomes
                    ' Completed unless canceled.
                    If sChildTableName <> "Statistiche" AndAlso ds.Tables.Contains(sChildTableName) = True Then
                        Dim table As DataTable
                        Dim rowsFilter As Object

                        table = ds.Tables(sChildTableName)
                        ' The explicit row list is looked up under "<command name>.<table>". For
                        ' example, a command named "Copy" cloning table "Progetto" reads the
                        ' configuration key "Copy.Progetto" from that table's load parameters.
                        rowsFilter = CType(cmd.Parent, DataObjectCommand).LoadParameters(sChildTableName).Configuration(String.Format("{0}.{1}", CType(cmd.Parent, DataObjectCommand).Name, sChildTableName))

                        ' A DataRow array found there restricts the copy to exactly those rows;
                        ' anything else, including Nothing, falls back to the overload that finds
                        ' the single row by the command's KeyValue.
                        If rowsFilter IsNot Nothing AndAlso TypeOf (rowsFilter) Is DataRow() Then
                            i += priCloneTables(sender, table, ds, cmd.Parent, CType(rowsFilter, DataRow()))
                            ' The array overload does not renumber trees itself, so here OrderFT
                            ' runs for the FascicoloTecnico root only when rows were copied and
                            ' KeyNewFatherValue is a non-empty Guid naming the machine that
                            ' received them. The key overload performs the same step internally.
                            If sChildTableName = "FascicoloTecnico" AndAlso cmd.Parent.Canceled = False AndAlso i > 0 AndAlso cmd.Parent.KeyNewFatherValue IsNot Nothing AndAlso TypeOf (cmd.Parent.KeyNewFatherValue) Is Guid Then
                                Dim gGUIDMacchina As Guid

                                gGUIDMacchina = cmd.Parent.KeyNewFatherValue
                                If gGUIDMacchina <> Guid.Empty Then
                                    OrderFT(gGUIDMacchina, ds, cmd.Parent)
                                End If

                            End If

                        Else
                            ' This overload throws when KeyValue matches no row; the outer Catch
                            ' turns that into LastException and no save happens.
                            i += priCloneTables(sender, table, ds, cmd.Parent)
                        End If

                    End If

                    BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.COPYINGCOMMAND_MASK, "record"), 1, 1)

                    ' A simulation stops here: the copied rows stay in the dataset with their
                    ' Added state, and nothing is written to the database.
                    If cmd.Parent.Canceled = False AndAlso i > 0 AndAlso cmd.Parent.IsSimulation = False Then
                        cmd.Parent.OperationState = enCloneOperationState.SavingDB
                        ' Without a factory nothing is saved, but the state still moves on to
                        ' Completed further down.
                        Dim dof As DataObjectFactory = sender.FactoryParent

                        If dof IsNot Nothing Then
                            ' The bar is sized with the full ChildTables count, Statistiche
                            ' included, although that table is skipped in the loop.
                            BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.UPDATECOMMAND_MASK, String.Empty), 0, CType(cmd.Parent, DataObjectCommand).ChildTables.Count)
                            For Each sName As String In CType(cmd.Parent, DataObjectCommand).ChildTables
                                ' Statistiche is never saved on its own; instead it rides along as
                                ' a second table name in the parameters of every other table's
                                ' update.
                                If sName = "Statistiche" Then Continue For
                                ' After a cancel the loop keeps running without doing work, so the
                                ' closing progress update still runs.
                                If cmd.Parent.Canceled = True Then Continue For

                                Try
                                    ' Each table gets its own data object and its own Try, so a
                                    ' failure to create or update one table is logged and the
                                    ' remaining tables are still saved.
                                    Dim objDF As Interfaces.IDataObject(Of DataSet) = dof.Create(Of DataSet)(sName, True, False)
                                    ' A table with no data object (a view such as docFTASView) has nothing to save: it is
                                    ' skipped, as the export companion skips it.
                                    If objDF Is Nothing Then Continue For
                                    ' The command name is built from the table, for example
                                    ' "UpdateForClone.Macchina" for table Macchina.
                                    Dim sCommandName As String = String.Format("UpdateForClone.{0}", sName)
                                    Dim asParameters() As String = {sName, "Statistiche"}

                                    ' SubCloneBlob widens the tables sent with the update: 0 gives
                                    ' {table, "Statistiche"}, 1 adds "relRTFAllegato", and 2 adds
                                    ' "relRTFAllegato" and "fraBLOB", matching the attachments the
                                    ' copy step produced.
                                    If cmd.Parent.SubCloneBlob = 1 Then
                                        asParameters = {sName, "Statistiche", "relRTFAllegato"}
                                    ElseIf cmd.Parent.SubCloneBlob = 2 Then
                                        asParameters = {sName, "Statistiche", "relRTFAllegato", "fraBLOB"}
                                    End If

                                    BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.UPDATECOMMAND_MASK, sName), 0)
                                    Using dbCommand As New DataObjectCommand(sCommandName, Nothing, asParameters)
                                        ' Forwards the parent command's ExceptionThrown handlers,
                                        ' so whoever listens on the clone command also hears about
                                        ' errors raised while this table is saved.
                                        dbCommand.AddEventHandlerFromCommand(cmd.Parent, "ExceptionThrown")
                                        objDF.Update(ds, dbCommand)
                                    End Using
                                    BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.UPDATECOMMAND_MASK, sName), 1)

                                Catch ex As Exception
                                    ' Logged as critical per table; the loop goes on with the next
                                    ' table and the command is not marked as failed.
                                    BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Critical, String.Format("AfterClone: cannot create istance for '{0}'", sName), ex)
                                End Try

                            Next
                            BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.UPDATECOMMAND_MASK, String.Empty), CType(cmd.Parent, DataObjectCommand).ChildTables.Count)
                        End If
                    End If

                    ' A canceled command keeps whatever state it reached, so Completed only ever
                    ' means the run was not canceled.
                    If cmd.Parent.Canceled = False Then
                        cmd.Parent.OperationState = enCloneOperationState.Completed
                    End If

                End Using

            Catch ex As Exception
                ' Any failure is stored on the command instead of being rethrown, so callers must
                ' inspect LastException after execution.
                e.Command.LastException = ex

            End Try
        End If
    End Sub

    ''' <summary>
    ''' First half of a clone. It optionally extends ChildTables with every table reachable from the
    ''' root and runs a FillIndex copy of the command. It stores the returned clIndexDataset in
    ''' IndexDataset, then fills each record the index lists into the dataset with a SyncForClone
    ''' command. Exceptions are stored in e.Command.LastException rather than rethrown.
    ''' </summary>
    Public Sub BeforeExecute(sender As Interfaces.IDataObject, e As Events.DataObjectEventArgs)
        If DataObjectCommandHelper.IsClone(e.Command) = True Then

            Try

                Using cmd As New DataObjectCommandHelper(Of DataObjectCommandClone)(e.Command)
                    Dim iTotChildTables As Integer = 0
                    ' The root table is taken from the first ChildTables entry; the tables added
                    ' below are appended after it, so that position stays stable.
                    Dim sChildTableName As String = CType(cmd.Parent, DataObjectCommand).ChildTables(0)
                    Dim ds As cemfuDataSet = e.Source
                    Dim dof As DataObjectFactory

                    cmd.Parent.OperationState = enCloneOperationState.LoadingDB

                    ' Expansion happens only for a sub-clone whose root table is in the dataset.
                    ' "Norma" is special: only "Requisito" is added and no relations are walked.
                    ' Every other root walks its child relations through priAddChildTables.
                    If sChildTableName <> "Statistiche" And cmd.Parent.SubClone = True AndAlso ds.Tables.Contains(sChildTableName) = True Then

                        If sChildTableName = "Norma" Then
                            CType(cmd.Parent, DataObjectCommand).ChildTables.Add("Requisito")
                            iTotChildTables += 1
                        Else
                            Dim tableDB As DataTable = ds.Tables(sChildTableName)
                            iTotChildTables += priAddChildTables(tableDB, ds, cmd.Parent)
                        End If
                    End If

                    ' Sized after the expansion above, so the total counts the added tables.
                    BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", BaseApp.GetString("Preparazione alla copia..."), 0, CType(cmd.Parent, DataObjectCommand).ChildTables.Count)

                    dof = sender.FactoryParent
                    ' Leaving here skips the index and the fill, so IndexDataset is not set by
                    ' this call and the state stays LoadingDB.
                    If dof Is Nothing Then Exit Sub
                    If cmd.Parent.Canceled = True Then Exit Sub

                    ' A copy of the clone command named with "FillIndex" drives the index query;
                    ' KeyType is assigned explicitly from the parent after the copy.
                    Dim cmdNew As DataObjectCommand = CType(cmd.Parent, DataObjectCommand).GetCopy("FillIndex")
                    cmdNew.KeyType = CType(cmd.Parent, DataObjectCommand).KeyType

                    Dim gLog As Guid = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", cmdNew.ChildTables.Count, String.Format(Constants.FILLINDEX_MASK, String.Empty))
                    ' The root table's data object executes the index command against the same
                    ' dataset, and its ReturnValue is expected to be a clIndexDataset.
                    dof.Create(Of DataSet)(sChildTableName, True, False).Execute(ds, cmdNew)
                    BaseApp.Current.GlobalLogger.PopProgressBar(gLog)

                    ' The index is accepted only if the run was not canceled, returned a
                    ' clIndexDataset and recorded no exception; otherwise no records are filled
                    ' and the copy phase has no fresh index.
                    If cmd.Parent.Canceled = False AndAlso cmdNew.ReturnValue IsNot Nothing AndAlso TypeOf (cmdNew.ReturnValue) Is clIndexDataset AndAlso cmdNew.LastException Is Nothing Then
                        Dim ids As clIndexDataset = cmdNew.ReturnValue

                        ' Stored on the clone command because the copy paths read it later:
                        ' priCloneSingleRow appends new GUID pairs, priCloneSingleRowOnce maps
                        ' GUIDs through it, and CloneVR2 looks up copies and originals.
                        cmd.Parent.IndexDataset = ids
                        Dim iRowsCount As Integer = ids.KeyValuesTable.Rows.Count
                        If iRowsCount > 0 Then
                            ' An empty filter selects every key row, and sorting by InternalID
                            ' ascending makes the records load in the order the index assigned.
                            Dim rowsAll() As DataRow = ids.KeyValuesTable.Select(String.Empty, " InternalID ASC ")

                            BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.FILLCOMMAND_MASK, String.Empty), 0, iRowsCount)

                            For Each rowFill As DataRow In rowsAll
                                ' Continue For instead of Exit For lets the closing progress
                                ' update below still run after a cancel.
                                If cmd.Parent.Canceled = True Then Continue For

                                Dim sTableName As String = rowFill("TableName").ToString
                                Dim sKeyValue As String = rowFill("KeyValue").ToString
                                ' One data object per index row, created for the table that row
                                ' names, so records of different tables are filled by their own
                                ' objects.
                                Dim objDF As Interfaces.IDataObject(Of DataSet) = dof.Create(Of DataSet)(sTableName, True, False)
                                ' The name carries the key's length. For example, a 36-character
                                ' key for table Macchina gives "SyncForClone.Macchina(36)".
                                Dim sCommandName As String = String.Format("SyncForClone.{0}({1})", sTableName, sKeyValue.Length)
                                Dim asParameters() As String = {sTableName}

                                ' Same blob widening as the save step, without Statistiche: 1 adds
                                ' "relRTFAllegato", and 2 also adds "fraBLOB".
                                If cmd.Parent.SubCloneBlob = 1 Then
                                    asParameters = {sTableName, "relRTFAllegato"}
                                ElseIf cmd.Parent.SubCloneBlob = 2 Then
                                    asParameters = {sTableName, "relRTFAllegato", "fraBLOB"}
                                End If

                                BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.FILLCOMMAND_MASK, sTableName), 0)
                                Using dbCommand As New DataObjectCommand(sCommandName, sKeyValue, asParameters)
                                    ' ClearBeforeFill is turned off so each fill adds to the
                                    ' dataset instead of replacing what the previous index rows
                                    ' already loaded.
                                    dbCommand.LoadParameters(String.Empty).ClearBeforeFill = False
                                    objDF.Fill(ds, dbCommand)
                                End Using
                                BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.FILLCOMMAND_MASK, sTableName), 1)

                            Next
                            BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", String.Format(Constants.FILLCOMMAND_MASK, String.Empty), iRowsCount)

                        End If

                    End If

                End Using

            Catch ex As Exception
                ' Same contract as AfterExecute: failures surface only through LastException.
                e.Command.LastException = ex

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Lists the columns that hold a parent's key. priCloneSingleRow sets them to
    ''' KeyNewFatherValue, and priCloneSingleRowOnce replaces them. Matching uses upper-case
    ''' "TABLE.COLUMN" strings, so an entry written in another case would never match.
    ''' </summary>
    Public ReadOnly Property ParentColumns As List(Of String)
        Get
            If lisParentColumns Is Nothing Then
                'serve solo ai cloni lista delle colonne che contengono l'id dell'oggetto antenato
                lisParentColumns = New List(Of String) From {"DOCFTAS.GUID",
                                                             "DOCFTASSCHEDA.GUIDP_DOC",
                                                             "DOCFTASSCHEDAVR.GUIDP_SCHEDAAS",
                                                             "DOCFTVR.GUID",
                                                             "DOCFTVRSCHEDA.GUIDP_DOC",
                                                             "DOCFTVRSCHEDAAR.GUIDP_VRSCHEDA",
                                                             "DOCFTVRSCHEDAARCAMPO.GUIDP_AR",
                                                             "DOCFTDC.GUID",
                                                             "DOCFTDCDATO.GUIDP_DOCFTDC",
                                                             "DOCFTDF.GUID",
                                                             "DOCFTESTERNO.GUID",
                                                             "DOCFTMC.GUID",
                                                             "DOCFTMCDATO.GUIDP_DOCFTMC",
                                                             "FASCICOLOTECNICO.GUIDP_MACCHINA",
                                                             "MACCHINA.GUIDP_PROGETTO",
                                                             "PROGETTO.GUIDP_AZIENDA",
                                                             "RELMACCHINANORMA.GUIDP_MACCHINA",
                                                             "RELRTFALLEGATO.GUIDP_RTFFIELD",
                                                             "RELREQUISITOPERICOLO.GUIDP_REQUISITO",
                                                             "RELVRCARTELLO.GUIDP_VR",
                                                             "RELVRPERICOLO.GUIDP_VR",
                                                             "RELVRREQUISITO.GUIDP_VR",
                                                             "RELVRSCHEDAPERICOLO.GUIDP_VRSCHEDA",
                                                             "RELVRSCHEDAREQUISITO.GUIDP_VRSCHEDA",
                                                             "RELARCAMPOCARTELLO.GUIDP_ARCAMPO",
                                                             "RELARCAMPONORMA.GUIDP_ARCAMPO",
                                                             "RELARCAMPOPERICOLO.GUIDP_ARCAMPO",
                                                             "RELARCAMPOREQUISITO.GUIDP_ARCAMPO",
                                                             "REQUISITO.GUIDP_NORMA",
                                                             "UTENTEAUTORIZZAZIONE.GUIDP_UTENTE",
                                                             "UTENTECONFIGURAZIONE.GUIDP_UTENTE"}
            End If

            Return lisParentColumns
        End Get
    End Property

#Region " METHODS "
    ''' <summary>
    ''' Places FascicoloTecnico rows of one machine that still have NodoSX and NodoDX both 0. It
    ''' loads the machine's rows into dsCEM and collects unplaced rows in lisChild. It records one
    ''' anchor row per known section type in dctBase, then gives each unplaced anchor and child a
    ''' slot under its parent through priAppendSingleItemToFTParent. It returns the number of rows
    ''' placed, or Integer.MinValue if anything threw; both callers in this class discard the
    ''' result.
    ''' </summary>
    Public Function OrderFT(gGUIDMacchina As Guid, ByRef dsCEM As cemfuDataSet, cmdClone As DataObjectCommandClone) As Integer
        Dim iTot As Integer = 0

        Try
            Dim gLog As Guid

            gLog = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", 1, App.BaseApp.GetString("Caricamento del Fascicolo Tecnico da riordinare..."))
            Using doFT As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                ' With ClearBeforeFill off, the database rows are merged into the table, so the
                ' cloned rows already in dsCEM and not yet saved stay in it.
                doFT.ClearBeforeFill = False
                doFT.FillByMacchinaGUID(dsCEM.FascicoloTecnico, gGUIDMacchina)
            End Using
            BaseApp.Current.GlobalLogger.PopProgressBar(gLog)

            Dim dctBase As Dictionary(Of String, cemfuDataSet.FascicoloTecnicoRow) = Nothing
            Dim lisChild As List(Of cemfuDataSet.FascicoloTecnicoRow) = Nothing 'figli primo livello
            Dim sFilter As String
            Dim arrFT() As cemfuDataSet.FascicoloTecnicoRow

            ' The filter matches both the machine's stored rows and the fresh copies whose
            ' GUIDP_Macchina was set to this machine.
            sFilter = String.Format(" GUIDP_Macchina = '{0}' ", gGUIDMacchina.ToString)
            arrFT = dsCEM.FascicoloTecnico.Select(sFilter)
            If arrFT IsNot Nothing AndAlso arrFT.Length > 0 Then
                Dim sTitolo As String
                Dim sTipo As String
                Dim iSX As Integer
                Dim iDX As Integer

                gLog = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", arrFT.Length, App.BaseApp.GetString("Ricerca dei nodi del Fascicolo Tecnico..."))
                Using doST As New cemfuDataSetTableAdapters.StatisticheTableAdapter
                    For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In arrFT
                        ' A missing Statistiche row is fetched per node; a failure is only logged
                        ' as a warning and the node is still examined.
                        If rowFT.StatisticheRow Is Nothing Then
                            Try
                                doST.ClearBeforeFill = False
                                doST.FillByStatisticheGUID(dsCEM.Statistiche, rowFT.GUID)
                            Catch ex As Exception
                                BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)
                            End Try
                        End If

                        ' The title serves only for progress messages: Titolo, else CI, else the
                        ' localized "<senzanome>".
                        sTitolo = BaseApp.GetString("<senzanome>")
                        If rowFT.IsTitoloNull = False Then
                            sTitolo = rowFT.Titolo
                        ElseIf rowFT.IsCINull = False Then
                            sTitolo = rowFT.CI
                        End If

                        ' A null bound counts as 0, so a row with both bounds null is treated as
                        ' unplaced.
                        iSX = If(rowFT.IsNodoSXNull, 0, rowFT.NodoSX)
                        iDX = If(rowFT.IsNodoDXNull, 0, rowFT.NodoDX)
                        ' Only rows with no position at all are queued; a row with just one bound
                        ' set is left where it is.
                        If iSX = 0 And iDX = 0 Then
                            'cicliamo solo sui nodi senza alberatura valida'
                            If lisChild Is Nothing Then
                                lisChild = New List(Of cemfuDataSet.FascicoloTecnicoRow) From {rowFT}

                            Else
                                lisChild.Add(rowFT)

                            End If
                            BaseApp.Current.GlobalLogger.LogProgressBar(gLog, App.BaseApp.GetStringFormat("Trovato nodo da riordinare '{0}'", sTitolo), 1)

                        End If

                        ' Upper-casing lets stored types in any letter case, such as "ft1", match
                        ' the cases below.
                        sTipo = If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo.ToUpperInvariant)
                        If rowFT.IsTipoNull = False Then
                            'è un nodo che sappiamo riposizionare nella alberatura
                            If dctBase Is Nothing Then dctBase = New Dictionary(Of String, cemfuDataSet.FascicoloTecnicoRow)(10)

                            ' FT1, FT2 and FT3 share the key "FT", S10 and S30 share "S10", and
                            ' S20 to S60 keep their own key. The first row met wins each key, so
                            ' with two S10 rows the first in Select order becomes the anchor.
                            Select Case sTipo
                                Case "FT1", "FT2", "FT3"
                                    If dctBase.ContainsKey("FT") = False Then dctBase.Add("FT", rowFT)
                                Case "S10", "S30"
                                    If dctBase.ContainsKey("S10") = False Then dctBase.Add("S10", rowFT)
                                Case "S20", "S40", "S50", "S60"
                                    If dctBase.ContainsKey(sTipo) = False Then dctBase.Add(sTipo, rowFT)
                                Case "VR2", "VX2"
                                    'i VR2 despendono dal GUID della valutazione, che permette distinguerli'
                                    Dim sKey As String = String.Format("{0}.{1}", rowFT.GUID.ToString, sTipo)
                                    If dctBase.ContainsKey(sTipo) = False Then dctBase.Add(sTipo, rowFT)
                                    If dctBase.ContainsKey(sKey) = False Then dctBase.Add(sKey, rowFT)

                            End Select

                            BaseApp.Current.GlobalLogger.LogProgressBar(gLog, App.BaseApp.GetStringFormat("Esaminato nodo '{0}'", sTitolo), 1)
                        End If

                    Next

                End Using
                BaseApp.Current.GlobalLogger.PopProgressBar(gLog)

            End If

            ' The bar is sized with the unplaced rows, and both passes below step it.
            gLog = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", If(lisChild Is Nothing, 0, lisChild.Count), App.BaseApp.GetString("Riordino dei nodi del Fascicolo Tecnico..."))
            If dctBase IsNot Nothing AndAlso dctBase.Count > 0 Then
                'prima gestiamo gli elementi figli del FascicoloTecnico'
                For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In dctBase.Values
                    Dim iSX As Integer = If(rowFT.IsNodoSXNull, 0, rowFT.NodoSX)
                    Dim iDX As Integer = If(rowFT.IsNodoDXNull, 0, rowFT.NodoDX)
                    Dim sTipo As String = If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo.ToUpperInvariant)

                    ' Anchors that already have a position are left untouched; only unplaced ones
                    ' are repositioned.
                    If iSX = 0 AndAlso iDX = 0 Then
                        'è un nodo senza alberatura, quindi lo riposizioniamo'
                        Dim rowFTParent As cemfuDataSet.FascicoloTecnicoRow = Nothing

                        Select Case sTipo
                            Case "FT1", "FT2", "FT3"
                                ' An FT root is given 1..2 directly without shifting anything. It
                                ' has no parent row, so it is removed from lisChild here.
                                rowFT.NodoSX = 1
                                rowFT.NodoDX = 2
                                If lisChild IsNot Nothing AndAlso lisChild.Contains(rowFT) Then lisChild.Remove(rowFT)
                            ' Sections S10 to S60 hang under the "FT" anchor, VR2 under "S10" and
                            ' VX2 under "S50". Any other type finds no parent here and waits in
                            ' lisChild for the second pass.
                            Case "S10", "S20", "S30", "S40", "S50", "S60"
                                'appendiamoli al nodo per sotto forma di Fascicolo Tecnico'
                                If dctBase.TryGetValue("FT", rowFTParent) = False Then rowFTParent = Nothing

                            Case "VR2"
                                If dctBase.TryGetValue("S10", rowFTParent) = False Then rowFTParent = Nothing

                            Case "VX2"
                                'sono i client semiparametrici'
                                If dctBase.TryGetValue("S50", rowFTParent) = False Then rowFTParent = Nothing

                            Case Else
                                'vale come caso base'


                        End Select

                        ' An anchor whose parent is missing keeps 0 and 0 and stays in lisChild,
                        ' where the second pass retries it with the fallback to "FT".
                        If rowFTParent IsNot Nothing Then
                            Dim tupleUpdate As Tuple(Of Integer, Integer)

                            ' The new node takes the parent's old NodoDX and the next number. For
                            ' example, a parent at 1..2 yields 2..3 for the child, and the parent
                            ' grows to 1..4.
                            tupleUpdate = priAppendSingleItemToFTParent(dsCEM, rowFTParent)
                            rowFT.NodoSX = tupleUpdate.Item1
                            rowFT.NodoDX = tupleUpdate.Item2
                            iTot += 1

                            ' Removing the placed anchor keeps the second pass from giving it a
                            ' second slot.
                            If lisChild.Contains(rowFT) Then lisChild.Remove(rowFT)
                            BaseApp.Current.GlobalLogger.LogProgressBar(gLog, App.BaseApp.GetString("Riordino dei nodi del Fascicolo Tecnico..."), 1)
                        End If

                    End If

                Next

            End If

            ' Every row still unplaced gets a parent by type, falling back to the "FT" anchor.
            If lisChild IsNot Nothing AndAlso lisChild.Count > 0 Then
                'poi passiamo a gestire quelli che non hanno ancora aggiornato l'alberatura Albero'
                For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In lisChild
                    Dim sTipo As String = If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo.ToUpperInvariant)
                    Dim rowFTParent As cemfuDataSet.FascicoloTecnicoRow = Nothing

                    ' AS1, AS2, VR1 and VR2 go under "S10"; DC, DF and DI2 types under "S20"; MC1
                    ' and MC2 under "S40"; AX, VX and CK1 under "S50"; CKL under "S60"; LM2 under
                    ' "FT". Unknown types get no parent here and use the fallback below.
                    Select Case sTipo.ToUpper
                        Case "AS1", "AS2", "VR1", "VR2"
                            'sono futuri SP VR"
                            If dctBase.TryGetValue("S10", rowFTParent) = False Then rowFTParent = Nothing
                        Case "CR2"
                            'dobbiamo vedere se è figlio di un documento firmato elettronocamente, e alllora inserire ne in S10, altrimenti inserirlo sotto VR"

                            Dim rowDoc As cemfuDataSet.docFTVRRow

                            ' A CR2 row shares its GUID with a docFTVR row, whose GUID_SchemaVR
                            ' names the FascicoloTecnico row to nest under.
                            rowDoc = dsCEM.docFTVR.FindByGUID(rowFT.GUID)
                            If rowDoc IsNot Nothing Then
                                Dim GUID_SchemaVR As Guid

                                GUID_SchemaVR = If(rowDoc.IsGUID_SchemaVRNull, Guid.Empty, rowDoc.GUID_SchemaVR)
                                If GUID_SchemaVR <> Guid.Empty Then
                                    ' FindByGUID returns Nothing when that row is not in the
                                    ' dataset, and the CR2 then falls to "S10".
                                    rowFTParent = dsCEM.FascicoloTecnico.FindByGUID(GUID_SchemaVR)
                                Else

                                    ' With no schema recorded, the "VR2" anchor is used and its
                                    ' GUID is written back into the docFTVR row, so later runs
                                    ' find the parent directly.
                                    If dctBase.TryGetValue("VR2", rowFTParent) = False Then
                                        rowFTParent = Nothing
                                    Else
                                        'serve per migrare i vecchi documenti creati prima della versione 5.0'
                                        rowDoc.GUID_SchemaVR = rowFTParent.GUID
                                    End If

                                End If

                            End If


                            ' Reached when no docFTVR row exists, the schema row is not loaded, or
                            ' no "VR2" anchor exists.
                            If rowFTParent Is Nothing Then
                                'se non fosse un CR2 derivante da firma elettronica
                                If dctBase.TryGetValue("S10", rowFTParent) = False Then rowFTParent = Nothing
                            End If

                        Case "DC1", "DC2", "DC3", "DC4", "DF1", "DF2", "DI2", "DF3"
                            'i Documenti tecnici'
                            If dctBase.TryGetValue("S20", rowFTParent) = False Then rowFTParent = Nothing
                        Case "MC1", "MC2"
                            If dctBase.TryGetValue("S40", rowFTParent) = False Then rowFTParent = Nothing
                        Case "AX1", "AX2", "VX1", "VX2", "CK1"
                            'sono gli allegati al doc o abbinati Indicatori, verifiche, check list'
                            If dctBase.TryGetValue("S50", rowFTParent) = False Then rowFTParent = Nothing
                        Case "CKL"
                            'sono check list auto'
                            If dctBase.TryGetValue("S60", rowFTParent) = False Then rowFTParent = Nothing
                        Case "LM2"
                            'piano manutentivo'
                            If dctBase.TryGetValue("FT", rowFTParent) = False Then rowFTParent = Nothing

                    End Select

                    ' The final fallback is the "FT" anchor. Without one, the row keeps 0 and 0,
                    ' is not counted and only advances the progress bar.
                    If rowFTParent Is Nothing AndAlso dctBase.TryGetValue("FT", rowFTParent) = False Then rowFTParent = Nothing
                    If rowFTParent IsNot Nothing Then
                        Dim tupleUpdate As Tuple(Of Integer, Integer)

                        tupleUpdate = priAppendSingleItemToFTParent(dsCEM, rowFTParent)
                        rowFT.NodoSX = tupleUpdate.Item1
                        rowFT.NodoDX = tupleUpdate.Item2

                        iTot += 1

                    End If

                    BaseApp.Current.GlobalLogger.LogProgressBar(gLog, App.BaseApp.GetString("Riordino dei nodi del Fascicolo Tecnico..."), 1)
                Next

            End If

            BaseApp.Current.GlobalLogger.PopProgressBar(gLog)

        Catch ex As Exception
            ' Integer.MinValue marks failure; rows placed before the exception keep their new
            ' bounds.
            iTot = Integer.MinValue
            BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)
        End Try

        Return iTot

    End Function

    ''' <summary>
    ''' Gives machines without a GUIDP_Macchina the GUID of the line of their own project. It walks
    ''' rows with a non-null flLinea, grouped by project with the line rows first. The result is
    ''' True in every path, because failures are only logged.
    ''' </summary>
    Public Function OrdinaComponenti(ByRef ds2 As cemfuDataSet) As Boolean
        Dim boRes As Boolean = True

        Try
            Dim gProgetto As Guid = Guid.Empty
            Dim gLinea As Guid = Guid.Empty

            ' Sorting flLinea descending puts True before False, so within each project the line
            ' row comes before its machines.
            For Each rowMac As cemfuDataSet.MacchinaRow In ds2.Macchina.Select(" flLinea is not null ", " GUIDP_Progetto ASC, flLinea DESC, GUIDP_Macchina ASC ")

                ' For example, project P with line L and machines A and B (GUIDP_Macchina null)
                ' gives A and B the GUID of L. A project whose first row is not a line sets gLinea
                ' to Guid.Empty, so its machines keep null.
                If rowMac.GUIDP_Progetto <> gProgetto And rowMac.flLinea = True Then
                    gProgetto = rowMac.GUIDP_Progetto
                    gLinea = rowMac.GUID
                Else
                    If rowMac.GUIDP_Progetto <> gProgetto Then
                        gProgetto = rowMac.GUIDP_Progetto
                        gLinea = Guid.Empty
                    End If
                    ' Only null parents are filled; a machine already pointing at some row keeps
                    ' it, as does a second line row in the same project.
                    If gLinea <> Guid.Empty AndAlso rowMac.IsGUIDP_MacchinaNull = True Then

                        rowMac.GUIDP_Macchina = gLinea
                    End If

                End If

            Next

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)

        End Try
        Return boRes
    End Function
    ''' <summary>
    ''' Creates the counter once, from the connection registered as "comCloneCompanion.GetLinea" and
    ''' an empty cemfuDataSet, and then reuses it. The copy paths ask it through GetLinea for the
    ''' line of a non-line machine's project.
    ''' </summary>
    Public Function GetCounter() As clContatore
        If cCounter Is Nothing Then
            cCounter = New clContatore(BaseApp.Current.ConnectionMan.MyConnection("comCloneCompanion.GetLinea").ToString, New cemfuDataSet)
        End If

        Return cCounter
    End Function

#End Region

    ''' <summary>
    ''' Relinks copied docFTVR rows to hazard copies. For each source row it finds the copy for the
    ''' current repetition. If the source refers to a norPericolo, it clones the norPericolo
    ''' collection keyed "&lt;old GUID&gt;.VR2" into a separate dataset, regrouped as "&lt;new
    ''' GUID&gt;.VR2". It then points the copy and its schede relations at the new hazards. It
    ''' returns the number of successful collection clones, not of rows.
    ''' </summary>
    Public Function CloneVR2(sender As Interfaces.IDataObject, tableDB As DataTable, dsCEM As cemfuDataSet, ByRef cmdClone As DataObjectCommandClone, ByRef rowsFilter As DataRow()) As Integer
        Dim i As Integer = 0
        Dim gLog1 As Guid = Guid.Empty
        Dim gLog2 As Guid = Guid.Empty

        Try
            gLog1 = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", rowsFilter.Length, String.Format(Constants.COPYINGCOMMAND_MASK, BaseApp.GetString("valutazioni dei rischi")))
            For Each rowVR As DataRow In rowsFilter
                Dim rowVR2 As cemfuDataSet.docFTVRRow = Nothing
                Dim gGUIDVR As Guid = Guid.Empty

                'se è stata clonata anche la scheda del rischio, recuperiamo l'informazione riguardante il VR2 clonato.'
                If CType(cmdClone, DataObjectCommand).Progress.RepeatCount = 1 AndAlso cmdClone.AllowFakeCloneForSingleClone = True AndAlso rowVR.RowState = DataRowState.Added Then

                    gGUIDVR = CType(cmdClone.IndexDataset, clIndexDataset).FindOldGUID(CType(rowVR("GUID"), Guid))
                    rowVR2 = rowVR

                Else
                    gGUIDVR = CType(rowVR("GUID"), Guid)
                    ' Otherwise the copy for this repetition is chosen by position. For example,
                    ' RepeatCurrent 3 takes the third entry and needs at least 3 copies, or the
                    ' row is skipped.
                    Dim gCopies() As Guid = CType(cmdClone.IndexDataset, clIndexDataset).FindCopiesGUID(gGUIDVR)
                    If gCopies IsNot Nothing AndAlso gCopies.Length >= CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent Then
                        Dim gGUIDVR2 As Guid = gCopies(CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent - 1)
                        rowVR2 = dsCEM.docFTVR.FindByGUID(gGUIDVR2)
                    End If
                End If

                ' A row without a copy gets no relinking but still advances the outer progress
                ' bar.
                If rowVR2 IsNot Nothing Then
                    gLog2 = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", 1, String.Format(Constants.COPYINGCOMMAND_MASK, BaseApp.GetString("valutazioni dei rischi")))

                    Dim gGUIDPericReal As Guid = If(rowVR.IsNull("GUID_norPericolo"), Guid.Empty, CType(rowVR("GUID_norPericolo"), Guid))
                    Dim gGUIDSV As Guid = If(rowVR.IsNull("GUID_SchemaVR"), Guid.Empty, CType(rowVR("GUID_SchemaVR"), Guid))
                    Dim gGUIDVR2 As Guid = rowVR2.GUID
                    Dim gGUIDPericReal2 As Guid = Guid.Empty

                    'This is for the scenario of FT new due to assessment for OLD VR2, we must search for NOmasterPericolo'
                    'to reassign to new NOrPericolo, to keep connection acting properly with clones because  Or clones-from-clones.'
                    'NB.VR2 won't be reassigned because we expect a clean structure in clones.
                    If gGUIDPericReal <> Guid.Empty Then
                        ' The old VR GUID selects the hazards to clone as KeyValue "<old
                        ' GUID>.VR2", and the copies are regrouped under "<new GUID>.VR2".
                        Dim strIDVR2 As String = String.Format("{0}.VR2", gGUIDVR.ToString)
                        Dim strGruppoTematico As String = String.Format("{0}.VR2", gGUIDVR2.ToString)

                        Dim dsNorPericolo As New cemfuDataSet
                        Dim doNorPerivolo As Interfaces.IDataObject(Of DataSet) = sender.FactoryParent.Create(Of DataSet)("norPericolo")
                        ' Field getters for the nested clone. GruppoTematico becomes the new group
                        ' string for every row. CI keeps the row's Original version value.
                        ' GUIDP_norPericoloMaster becomes gGUIDPericReal only on the row whose
                        ' original GUID is that master, and keeps the original value elsewhere.
                        Dim modeGruppoTematico As DataObjectCommandSingleFieldValueGetterDelegate = Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sendercmd As DataObjectCommand) strGruppoTematico
                        Dim modeCI As DataObjectCommandSingleFieldValueGetterDelegate = Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sendercmd As DataObjectCommand) rowOriginal(sColumnName, DataRowVersion.Original)
                        Dim modeGuidpNorPericoloMaster As DataObjectCommandSingleFieldValueGetterDelegate = Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sendercmd As DataObjectCommand)
                                                                                                              If CType(rowOriginal("GUID", DataRowVersion.Original), Guid) = gGUIDPericReal Then
                                                                                                                  Return gGUIDPericReal
                                                                                                              Else
                                                                                                                  Return valueOriginal
                                                                                                              End If
                                                                                                          End Function

                        ' The nested command clones only norPericolo with Statistiche, by item
                        ' key, exactly once, with no in-place shortcut and no sub-clone, and
                        ' inherits the simulation flag.
                        Using cmd As New DataObjectCommandClone(String.Format("{0}.{1}", "CloneCollection.norPericolo", CType(cmdClone, DataObjectCommand).Name), Nothing, New String() {"norPericolo", "Statistiche"})
                            CType(cmd, DataObjectCommand).KeyType = enKeyType.Item
                            CType(cmd, DataObjectCommand).KeyValue = strIDVR2
                            CType(cmd, DataObjectCommand).Progress.RepeatCount = 1
                            cmd.AllowFakeCloneForSingleClone = False
                            cmd.SubClone = False
                            cmd.IsSimulation = cmdClone.IsSimulation

                            ' Registered on the norPericolo load parameters under "GETTER.*" keys,
                            ' the form the copy paths look up for per-column overrides.
                            CType(cmd, DataObjectCommand).LoadParameters("norPericolo").Configuration("GETTER.GRUPPOTEMATICO") = modeGruppoTematico
                            CType(cmd, DataObjectCommand).LoadParameters("norPericolo").Configuration("GETTER.CI") = modeCI
                            CType(cmd, DataObjectCommand).LoadParameters("norPericolo").Configuration("GETTER.GUIDP_NORPERICOLOMASTER") = modeGuidpNorPericoloMaster

                            ' Both bars pushed in this block are popped in Finally whenever they
                            ' were created, so an exception cannot leave them on the stack.
                            Dim glogDB As Guid = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", 255)
                            Dim gLogVR As Guid = Guid.Empty
                            Try
                                doNorPerivolo.Execute(dsNorPericolo, cmd)
                                i += 1
                                ' Finds the copy of the master hazard: same master, new group,
                                ' lowest NodoSX first. With no match, gGUIDPericReal2 stays empty
                                ' and the copy's GUID_norPericolo becomes null below.
                                Dim sFilter As String = String.Format(" GUIDP_norPericoloMaster = '{0}' AND GruppoTematico = '{1}' ", gGUIDPericReal.ToString, strGruppoTematico)
                                Dim rowsParent() As cemfuDataSet.norPericoloRow = dsNorPericolo.norPericolo.Select(sFilter, " NodoSX ASC ")

                                If rowsParent IsNot Nothing AndAlso rowsParent.Length > 0 Then
                                    gGUIDPericReal2 = rowsParent(0).GUID
                                End If

                                'then adjourn records in relVRSchedaPericolo'
                                Dim rowsVRSchede() As cemfuDataSet.docFTVRSchedaRow = rowVR2.GetdocFTVRSchedaRows

                                If rowsVRSchede IsNot Nothing AndAlso rowsVRSchede.Length > 0 Then
                                    Dim indexDSNew As clIndexDataset = cmd.IndexDataset

                                    gLogVR = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", rowsVRSchede.Length, String.Format(Constants.COPYINGCOMMAND_MASK, BaseApp.GetString("relazioni schede/pericoli")))
                                    For Each rowSchedaVR As cemfuDataSet.docFTVRSchedaRow In rowsVRSchede
                                        Dim rowsPN() As cemfuDataSet.relVRSchedaPericoloRow = rowSchedaVR.GetrelVRSchedaPericoloRows
                                        If rowsPN IsNot Nothing AndAlso rowsPN.Length > 0 Then

                                            For Each rowPN As cemfuDataSet.relVRSchedaPericoloRow In rowsPN
                                                Dim strFilter2 As String = String.Format(" GUIDOld = '{0}' ", rowPN.GUID_norPericolo)
                                                ' GUIDCopiesTable pairs GUIDOld with GUIDCopy; an
                                                ' old hazard may have several copies, and the first
                                                ' one carrying the new group wins.
                                                Dim rowsCopy() As DataRow = indexDSNew.GUIDCopiesTable.Select(strFilter2)

                                                If rowsCopy IsNot Nothing AndAlso rowsCopy.Length > 0 Then
                                                    For Each rowCopy As DataRow In rowsCopy
                                                        Dim gGlobalID As Guid = CType(rowCopy("GUIDCopy"), Guid)
                                                        Dim rowsFind As cemfuDataSet.norPericoloRow = dsNorPericolo.norPericolo.FindByGUID(gGlobalID)

                                                        If rowsFind IsNot Nothing AndAlso rowsFind.IsGruppoTematicoNull = False AndAlso rowsFind.GruppoTematico.ToUpperInvariant = strGruppoTematico.ToUpperInvariant Then
                                                            'abbiamo trovato il gruppo tematico ricercato'
                                                            rowPN.GUID_norPericolo = gGlobalID
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            Next

                                        End If

                                    Next
                                    ' A single step is logged after all schede, although the bar
                                    ' was sized with the number of schede.
                                    BaseApp.Current.GlobalLogger.LogProgressBar(gLogVR, String.Format(Constants.COPYINGCOMMAND_MASK, BaseApp.GetString("relazioni schede/pericoli")), 1)
                                End If

                            Catch ex As Exception
                                BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)

                            Finally
                                If gLogVR <> Guid.Empty Then BaseApp.Current.GlobalLogger.PopProgressBar(gLogVR)
                                If glogDB <> Guid.Empty Then BaseApp.Current.GlobalLogger.PopProgressBar(glogDB)
                            End Try

                        End Using

                    End If

                    ' The copy is always updated: null when the source had no hazard or no
                    ' matching copy was found, otherwise the new master copy.
                    If gGUIDPericReal2 = Guid.Empty Then
                        rowVR2.SetGUID_norPericoloNull()

                    Else
                        rowVR2.GUID_norPericolo = gGUIDPericReal2

                    End If

                    BaseApp.Current.GlobalLogger.LogProgressBar(gLog2, String.Format(Constants.COPYINGCOMMAND_MASK, BaseApp.GetString("valutazioni dei rischi")), 1)
                    BaseApp.Current.GlobalLogger.PopProgressBar(gLog2)
                    ' Cleared so the Finally below does not pop the same bar again.
                    gLog2 = Guid.Empty
                End If

                BaseApp.Current.GlobalLogger.LogProgressBar(gLog1, String.Format(Constants.COPYINGCOMMAND_MASK, BaseApp.GetString("valutazioni dei rischi")), 1)
            Next

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)

        Finally
            ' Pops only bars that are still open, so an exception in mid-row cannot leave progress
            ' state behind.
            If gLog2 <> Guid.Empty Then BaseApp.Current.GlobalLogger.PopProgressBar(gLog2)
            If gLog1 <> Guid.Empty Then BaseApp.Current.GlobalLogger.PopProgressBar(gLog1)
        End Try

        Return i

    End Function

#Region " PRIVATE "

    ''' <summary>
    ''' Clones the single row whose key is the command's KeyValue. A line machine in a sub-clone
    ''' brings its components along. When the root is FascicoloTecnico, the new tree is renumbered
    ''' afterwards.
    ''' </summary>
    Private Function priCloneTables(sender As Interfaces.IDataObject, tableDB As DataTable, dsCEM As cemfuDataSet, cmdClone As DataObjectCommandClone) As Integer
        Dim i As Integer = 0
        Dim rowParent As DataRow = tableDB.Rows.Find(CType(cmdClone, DataObjectCommand).KeyValue)
        ' A missing key row ends the clone with an exception, which AfterExecute stores in
        ' LastException.
        If rowParent Is Nothing Then Throw New System.ArgumentNullException("rowParent")

        If tableDB.TableName = "Macchina" Then
            ' A line row carries its own GUID in GUIDP_Machina, as the copy path writes it, so the
            ' filter picks the line plus every component pointing at it, with the line first. For
            ' example, line L and components A and B give L, A, B.
            If rowParent IsNot Nothing AndAlso rowParent.IsNull("flLinea") = False AndAlso CType(rowParent("flLinea"), Boolean) = True And cmdClone.SubClone = True Then
                'è il caso in cui dobbiamo clonare la linea e tutti i suoi componenti'
                Dim gGUIDLinea As Guid = CType(rowParent("GUID"), Guid)
                Dim sFilterLinea As String = String.Format(" GUIDP_Macchina = '{0}' ", gGUIDLinea.ToString)

                'clono prima la linea'
                i = priCloneTables(sender, tableDB, dsCEM, cmdClone, tableDB.Select(sFilterLinea, " flLinea DESC, GUIDP_Macchina ASC "))
            Else
                i = priCloneTables(sender, tableDB, dsCEM, cmdClone, New DataRow() {rowParent})

            End If

        Else
            ' Other tables always clone just the key row, wrapped in a one-element array for the
            ' array overload.
            i = priCloneTables(sender, tableDB, dsCEM, cmdClone, New DataRow() {rowParent})

            If tableDB.TableName = "FascicoloTecnico" AndAlso cmdClone.Canceled = False AndAlso i > 0 AndAlso cmdClone.KeyNewFatherValue IsNot Nothing AndAlso TypeOf (cmdClone.KeyNewFatherValue) Is Guid Then
                Dim gGUIDMacchina As Guid

                gGUIDMacchina = cmdClone.KeyNewFatherValue
                If gGUIDMacchina <> Guid.Empty Then
                    ' Renumbers only after copies exist and KeyNewFatherValue names a target
                    ' machine.
                    OrderFT(gGUIDMacchina, dsCEM, cmdClone)
                End If

            End If

        End If

        Return i
    End Function

    ''' <summary>
    ''' Clones a set of rows of one table. It works out how many repetitions to make, orders
    ''' FascicoloTecnico rows and hands each row to the in-place or the copying overload. It then
    ''' runs the table-specific follow-up steps. Canceled commands return 0 without touching
    ''' anything.
    ''' </summary>
    Private Function priCloneTables(sender As Interfaces.IDataObject, tableDB As DataTable, dsCEM As cemfuDataSet, cmdClone As DataObjectCommandClone, ByRef rowsFilter As DataRow()) As Integer
        Dim i As Integer = 0

        If cmdClone.Canceled = False Then
            Dim boSyscol As Boolean = tableDB.Columns.Contains("SYS")

            ' A one-element array holding Nothing acts as a placeholder, and its slot is filled
            ' from the table's own rows.
            If rowsFilter.Length = 1 AndAlso rowsFilter(0) Is Nothing AndAlso tableDB.Rows.Count > 0 Then
                tableDB.Rows.CopyTo(rowsFilter, 0)
            End If

            If rowsFilter.Length > 0 Then
                Dim rows() As DataRow = rowsFilter

                Dim iRepeats As Integer = 1

                ' Repetitions apply only at the top level; nested tables are cloned once per call
                ' because the top-level loop already repeats their parents.
                If CType(cmdClone, DataObjectCommand).Progress.Level = 0 Then
                    iRepeats = CType(cmdClone, DataObjectCommand).Progress.RepeatCount
                End If

                ' A RepeatCount of 0 still produces one copy.
                If iRepeats = 0 Then iRepeats = 1
                ' For example, 3 rows repeated 2 times size the bar to 6 steps.
                Dim gLog As Guid = BaseApp.Current.GlobalLogger.PushProgressBar("Clone", (rows.Length * iRepeats))

                ' FascicoloTecnico rows are ordered by machine, then type descending (for example
                ' "S10" before "FT1"), then NodoSX, so each machine's rows are cloned together in
                ' a predictable order.
                If rows(0).Table.TableName = "FascicoloTecnico" Then
                    'riordino le tabelle in modo ordinato'

                    Dim rowsOrdered() As DataRow = (From row As DataRow In rowsFilter
                                                    Order By If(row.IsNull("GUIDP_Macchina"), Guid.Empty, row("GUIDP_Macchina")) Ascending,
                                                    If(row.IsNull("Tipo"), String.Empty, row("Tipo")) Descending,
                                                    If(row.IsNull("NodoSX"), 0, row("NodoSX")) Ascending
                                                    Select row).ToArray

                    rows = rowsOrdered
                End If


                For Each rowOriginal As DataRow In rows
                    ' A single repetition with AllowFakeCloneForSingleClone rewrites the loaded
                    ' rows in place; any other combination creates new rows for every repetition.
                    If CType(cmdClone, DataObjectCommand).Progress.RepeatCount = 1 And cmdClone.AllowFakeCloneForSingleClone = True Then
                        i += priCloneTables(sender, tableDB, dsCEM, cmdClone, rowOriginal, boSyscol)
                    Else
                        i += priCloneTables(sender, tableDB, dsCEM, cmdClone, rowOriginal, boSyscol, iRepeats)

                    End If

                Next

                ' Follow-up steps run only when rows were produced: Macchina rows get their line
                ' links through OrdinaComponenti, and nested docFTVR rows are relinked to hazards
                ' by CloneVR2, whose count is added.
                If cmdClone.Canceled = False AndAlso i > 0 Then
                    If tableDB.TableName = "Macchina" Then
                        OrdinaComponenti(dsCEM)

                    ElseIf tableDB.TableName = "docFTVR" AndAlso CType(cmdClone, DataObjectCommand).Progress.Level > 0 Then
                        'riagganciamo il valutazione rischio dei clonati con i pericoli tipo del norpericolo'
                        i += CloneVR2(sender, tableDB, dsCEM, cmdClone, rows)
                    End If
                End If

                BaseApp.Current.GlobalLogger.PopProgressBar(gLog)
            End If

        End If

        Return i
    End Function

    ''' <summary>
    ''' Creates iTotCopie new copies of one row. For each repetition it builds a display name and
    ''' reuses an earlier copy if one is configured, otherwise it builds a new row. It adds the row,
    ''' then clones its child rows and RTF attachments under the new GUID. It returns the rows
    ''' produced, children included.
    ''' </summary>
    Private Function priCloneTables(sender As Interfaces.IDataObject, tableDB As DataTable, dsCEM As cemfuDataSet, cmdClone As DataObjectCommandClone, rowOriginal As DataRow, boSYSCol As Boolean, iTotCopie As Integer) As Integer
        Dim i As Integer = 0
        Dim sRowOriginalName As String = String.Empty

        If cmdClone.Canceled = False Then
            For iCopia As Integer = 1 To iTotCopie
                Dim boAdd As Boolean = True

                ' RepeatCurrent is set only at the top level, so nested rows read their ancestor's
                ' repetition number for name suffixes, revisions and copy lookup.
                If CType(cmdClone, DataObjectCommand).Progress.Level = 0 Then
                    CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent = iCopia
                End If

                Try
                    ' The display name prefers RagioneSociale, then "CI - Titolo", then CI, then
                    ' Titolo, then DS. A DS of 50 or more characters is cut to 49 plus "...", so a
                    ' 60-character text shows as 52 characters.
                    Dim sRagioneSociale As String = If(tableDB.Columns.Contains("RagioneSociale") AndAlso rowOriginal.IsNull("RagioneSociale") = False, rowOriginal("RagioneSociale").ToString, String.Empty)
                    Dim sCI As String = If(tableDB.Columns.Contains("CI") AndAlso rowOriginal.IsNull("CI") = False, rowOriginal("CI").ToString, String.Empty)
                    Dim sTitolo As String = If(tableDB.Columns.Contains("Titolo") AndAlso rowOriginal.IsNull("Titolo") = False, rowOriginal("Titolo").ToString, String.Empty)
                    Dim sDS As String = If(tableDB.Columns.Contains("DS") AndAlso rowOriginal.IsNull("DS") = False, rowOriginal("DS").ToString, String.Empty)

                    If String.IsNullOrEmpty(sRagioneSociale) = False Then
                        sRowOriginalName = sRagioneSociale
                    ElseIf String.IsNullOrEmpty(sCI) = False AndAlso String.IsNullOrEmpty(sTitolo) = False Then
                        sRowOriginalName = String.Format("{0} - {1}", sCI, sTitolo)
                    ElseIf String.IsNullOrEmpty(sCI) = False Then
                        sRowOriginalName = sCI
                    ElseIf String.IsNullOrEmpty(sTitolo) = False Then
                        sRowOriginalName = sTitolo
                    ElseIf String.IsNullOrEmpty(sDS) = False Then
                        sRowOriginalName = If(sDS.Length >= 50, String.Concat(sDS.Substring(0, 49), "..."), sDS)

                    Else
                        sRowOriginalName = String.Empty
                    End If

                Catch ex As Exception
                    sRowOriginalName = String.Empty
                    BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)

                Finally
                    If String.IsNullOrEmpty(sRowOriginalName) Then
                        sRowOriginalName = String.Format(BaseApp.GetString("Elemento in '{0}'"), tableDB.TableName)
                    End If

                End Try

                BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", sRowOriginalName)

                'Cerchiamo se abbiamo il GUID del record, in caso di clonazione massiva di linee e componenti'
                Dim rowNew As DataRow = Nothing
                ' A "PreviousCopyGuid" entry names a copy made earlier; if that row is in the
                ' table it is reused without being added again, while its children are still
                ' cloned under it.
                Dim param As DataAdapterLoadParameters = CType(cmdClone, DataObjectCommand).LoadParameters(tableDB.TableName)

                If param IsNot Nothing Then
                    Dim objGUID As Object = param.Configuration("PreviousCopyGuid")

                    If objGUID IsNot Nothing Then
                        rowNew = tableDB.Rows.Find(objGUID)
                        boAdd = (rowNew Is Nothing)
                    End If

                End If

                If rowNew Is Nothing Then
                    ' Without reuse, a fresh row is built; a Nothing result from a failed build
                    ' produces nothing for this repetition.
                    rowNew = priCloneSingleRow(rowOriginal, tableDB, boSYSCol, cmdClone, cmdClone.IndexDataset)
                    boAdd = True
                End If

                If rowNew IsNot Nothing And cmdClone.Canceled = False Then
                    If boAdd = True Then tableDB.Rows.Add(rowNew)

                    i += 1

                    'clona eventuali figli'''''''''''''''''''''
                    If cmdClone.SubClone = True Then
                        ' KeyNewFatherValue is saved here and restored after the children, so the
                        ' next repetition and the sibling rows see their own parent key again.
                        Dim objKeyNewFather As Object = cmdClone.KeyNewFatherValue
                        Dim iTot As Integer = 0

                        For Each relation As DataRelation In tableDB.ChildRelations
                            ' Self-referencing relations are skipped, so recursion never re-enters
                            ' the same table through a relation.
                            If relation.ChildTable.TableName <> relation.ParentTable.TableName Then
                                Dim tableChild As DataTable = relation.ChildTable
                                ' Only tables listed in ChildTables and present in the dataset are
                                ' descended into.
                                If CType(cmdClone, DataObjectCommand).ChildTables.Contains(tableChild.TableName) = True AndAlso dsCEM.Tables.Contains(tableChild.TableName) = True Then
                                    If cmdClone.Canceled = True Then Exit For

                                    ' Raising Level disables repetition and the top-level rewrite
                                    ' rules for the children, and it is lowered again after each
                                    ' child table.
                                    CType(cmdClone, DataObjectCommand).Progress.Level += 1
                                    ' Children copied now get the new row's GUID in their parent
                                    ' columns through ParentColumns.
                                    cmdClone.KeyNewFatherValue = rowNew("GUID")
                                    ' The child rows are read from the original row, so the copies
                                    ' mirror the source structure.
                                    iTot += priCloneTables(sender, tableChild, dsCEM, cmdClone, rowOriginal.GetChildRows(relation.RelationName))

                                    CType(cmdClone, DataObjectCommand).Progress.Level -= 1
                                End If
                            End If
                        Next

                        'gestione allegati RTF'''''''''''''''''''''
                        If cmdClone.SubCloneBlob <> 0 AndAlso tableDB.Columns.Contains("GUID") Then
                            'gestire qui il clone dei file allegati'
                            Dim rowsAllegato As cemfuDataSet.relRTFAllegatoRow() = dsCEM.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", rowOriginal("GUID").ToString))

                            ' Attachments are the relRTFAllegato rows whose GUIDP_RTFField equals
                            ' the original row's GUID.
                            If rowsAllegato IsNot Nothing AndAlso rowsAllegato.Length > 0 AndAlso cmdClone.Canceled = False Then
                                If cmdClone.SubCloneBlob = 2 Then
                                    'carica le immagini utilizzate per l'RTF selezionato senza sovrascrivere i duplicati'
                                    Dim strGUID_FRABLOBS As String = priGetFilterTableAdapter(rowsAllegato)
                                    If String.IsNullOrEmpty(strGUID_FRABLOBS) = False Then
                                        Dim strFilter As String
                                        Dim rowsFRABLOB As cemfuDataSet.fraBLOBRow()

                                        ' For example, with the list "g1;g2" each fraBLOB row
                                        ' whose GUID text occurs in that list is selected, here g1
                                        ' and g2.
                                        strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", strGUID_FRABLOBS)
                                        rowsFRABLOB = dsCEM.fraBLOB.Select(strFilter)

                                        If rowsFRABLOB IsNot Nothing AndAlso rowsFRABLOB.Length > 0 Then
                                            CType(cmdClone, DataObjectCommand).Progress.Level += 1
                                            For Each rowFRABLOB As cemfuDataSet.fraBLOBRow In rowsFRABLOB
                                                Dim gCopies() As Guid = CType(cmdClone.IndexDataset, clIndexDataset).FindCopiesGUID(CType(rowFRABLOB("GUID"), Guid))
                                                ' A blob that already has a copy in the index is not
                                                ' copied again; attachments then use that first
                                                ' copy, so a shared image is duplicated only once.
                                                If gCopies Is Nothing OrElse gCopies.Length = 0 Then
                                                    'se NON è un Clone-di-Clone, selezionandolo, ne trovo gli ID dei nodi del suo FT padre'
                                                    'N.B.se è un Clone-di-Clone abbiamo già i nodi e non dobbiamo preoccuparcene'.
                                                    iTot += priCloneTables(sender, dsCEM.fraBLOB, dsCEM, cmdClone, rowFRABLOB, True, 1)
                                                End If

                                            Next
                                            CType(cmdClone, DataObjectCommand).Progress.Level -= 1
                                        End If

                                    End If

                                End If

                                ' The attachments are cloned with the new row's GUID as their
                                ' parent.
                                CType(cmdClone, DataObjectCommand).Progress.Level += 1
                                cmdClone.KeyNewFatherValue = rowNew("GUID")
                                iTot += priCloneTables(sender, dsCEM.relRTFAllegato, dsCEM, cmdClone, rowsAllegato)

                                CType(cmdClone, DataObjectCommand).Progress.Level -= 1
                            End If

                        End If

                        cmdClone.KeyNewFatherValue = objKeyNewFather

                        ' serve a verificare i child'
                        i += iTot

                    End If

                    ' A cancel stops further repetitions of this row.
                    If cmdClone.Canceled = True Then Exit For

                    BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", sRowOriginalName, 1)

                End If

            Next

        End If

        Return i

    End Function

    ''' <summary>
    ''' Builds one new row from an original without adding it to the table. Column values are chosen
    ''' in order: a "GETTER.*" delegate, a ParentColumns entry from KeyNewFatherValue, a new GUID,
    ''' null SYS, the top-level name, node and revision rules, special link columns, then NewDate or
    ''' a plain copy. Any exception is logged and Nothing is returned.
    ''' </summary>
    Private Function priCloneSingleRow(ByRef rowOriginal As DataRow, ByRef tableDB As DataTable, boSYSCol As Boolean, cmdClone As DataObjectCommandClone, dsIndex As clIndexDataset) As DataRow
        Dim rowNew As DataRow = Nothing

        Try
            If rowOriginal IsNot Nothing AndAlso cmdClone.Canceled = False Then
                ' One new GUID per row, used as the primary key and as a line machine's own
                ' parent.
                Dim gGUIDNew As Guid = Guid.NewGuid

                rowNew = tableDB.NewRow
                For Each column As DataColumn In tableDB.Columns
                    'potrebbe essere totalamente sostituito da una lettura delle metadata...'

                    Dim sTableColumn As String = String.Format("{0}.{1}", tableDB.TableName.ToUpperInvariant, column.ColumnName.ToUpperInvariant)
                    ' For table Macchina and column GUIDP_Progetto, the global key is
                    ' "GETTER.GUIDP_PROGETTO", the table key "GETTER.MACCHINA.GUIDP_PROGETTO" and
                    ' the match key "MACCHINA.GUIDP_PROGETTO".
                    Dim sFunctionName As String = String.Format("GETTER.{0}", column.ColumnName.ToUpperInvariant)
                    Dim objFinder As Object = CType(cmdClone, DataObjectCommand).LoadParameters(String.Empty).Configuration(sFunctionName)

                    If objFinder Is Nothing Then
                        Dim param As DataAdapterLoadParameters = CType(cmdClone, DataObjectCommand).LoadParameters(tableDB.TableName)
                        If param IsNot Nothing Then
                            sFunctionName = String.Format("GETTER.{0}.{1}", tableDB.TableName.ToUpperInvariant, column.ColumnName.ToUpperInvariant)
                            objFinder = param.Configuration(sFunctionName)
                        End If
                    End If

                    ' The delegate receives the original value, with DBNull passed as Nothing, and
                    ' a Nothing result is stored as DBNull.
                    If objFinder IsNot Nothing AndAlso TypeOf (objFinder) Is DataObjectCommandSingleFieldValueGetterDelegate Then
                        Dim DOCSFVGD As DataObjectCommandSingleFieldValueGetterDelegate = objFinder
                        Dim objParentID As Object = If(rowOriginal.IsNull(column.ColumnName), Nothing, rowOriginal(column))

                        objParentID = DOCSFVGD.Invoke(rowOriginal, objParentID, column.ColumnName, cmdClone)
                        rowNew(column) = If(objParentID Is Nothing, DBNull.Value, objParentID)

                    ElseIf ParentColumns.Contains(sTableColumn) Then
                        'è una colonna che simula un FK'
                        rowNew(column) = cmdClone.KeyNewFatherValue

                    Else
                        'se non è previsto poi lo leggiamo From FuncList'.

                        Select Case column.ColumnName
                            Case "GUID" 'nel caso sia il ID primario lo rigeneriamo'
                                ' Records the pair (new, old) in the index; later FindCopiesGUID
                                ' on the old GUID returns it. This needs the IndexDataset that
                                ' BeforeExecute sets.
                                dsIndex.AppendCopyGUID(gGUIDNew, CType(rowOriginal(column), Guid))
                                rowNew(column) = gGUIDNew
                            Case "SYS"
                                rowNew(column) = DBNull.Value
                            Case Else
                                ' The rules below shape only the top-level copies, never their
                                ' children.
                                If CType(cmdClone, DataObjectCommand).Progress.Level = 0 Then

                                    'se siamo a livello 0, ovvero qui già siamo entrati in un profondità che non è quella del padre e dobbiamo vedere se forzare o meno qualche dato'
                                    'il caso di parent per ora è già gestito sopra, e se non c'è valore, lo si gestisce prendendolo dal padre, quindi non fa nulla'

                                    Dim sColumnName As String = column.ColumnName

                                    Select Case sColumnName
                                        Case "CI", "RagioneSociale"
                                            ' Without a revision or a new name, CI or
                                            ' RagioneSociale gets " (n)": "Pressa" in repetition 2
                                            ' becomes "Pressa (2)", cut to MaxLength. NewName is
                                            ' used once and then cleared, so if a row has both
                                            ' columns, the later one in column order gets the
                                            ' suffix.
                                            If cmdClone.IsRevision = False And String.IsNullOrEmpty(cmdClone.NewName) Then
                                                'è una copy senza revisione: aggiungiamo al suo CI il numero dell'iterazione usata per la clonazione'
                                                'in questo modo evitiamo la duplicazione del suo'
                                                Dim sCI As String = String.Format("{0} ({1})", If(rowOriginal.IsNull(column), String.Empty, rowOriginal(column).ToString), CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent)

                                                If column.MaxLength > 0 AndAlso sCI.Length > column.MaxLength Then sCI = sCI.Substring(0, column.MaxLength)
                                                rowNew(column) = sCI
                                                Continue For

                                            ElseIf String.IsNullOrEmpty(cmdClone.NewName) = False Then
                                                'se è cambiato il nome, lo sostituisci'
                                                Dim sName As String = cmdClone.NewName
                                                If column.MaxLength > 0 AndAlso sName.Length > column.MaxLength Then sName = sName.Substring(0, column.MaxLength)
                                                rowNew(column) = sName
                                                cmdClone.NewName = String.Empty
                                                Continue For

                                            End If

                                        ' Top-level FascicoloTecnico copies start at 0 and 0 so
                                        ' that OrderFT treats them as unplaced and gives them a
                                        ' slot.
                                        Case "NodoDX", "NodoSX"
                                            If tableDB.TableName = "FascicoloTecnico" Then
                                                'gestiamo solo per il nodo e non anche per il padre nella copertura dei dati'
                                                rowNew(column) = 0
                                                Continue For
                                            End If


                                        Case Else
                                            ' For a revision, Revisione is the original number
                                            ' plus RepeatCurrent, reset to 1 above 99 and shown
                                            ' with two digits: "05" becomes "06", while "98" plus
                                            ' 2 gives "01". dtRevisione becomes the current time.
                                            If cmdClone.IsRevision = True Then
                                                Select Case sColumnName
                                                    Case "Revisione"
                                                        Dim iRevision As Integer = 0
                                                        If rowOriginal.IsNull(column.ColumnName) = False AndAlso IsNumeric(rowOriginal(column)) Then iRevision = CType(rowOriginal(column), Integer)
                                                        iRevision += CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent
                                                        If iRevision > 99 Then iRevision = 1

                                                        rowNew(column) = iRevision.ToString("00")
                                                        Continue For
                                                    Case "dtRevisione"
                                                        rowNew(column) = Now
                                                        Continue For

                                                End Select

                                            End If


                                    End Select

                                End If

                                ' These link columns are handled at every level, not only at the
                                ' top.
                                Select Case sTableColumn
                                    ' A line machine points to its own new GUID. Any other machine
                                    ' gets the line that GetLinea returns for the new row's
                                    ' GUIDP_Progetto, or null, which relies on GUIDP_Progetto
                                    ' coming earlier in the column order. A null flLinea copies
                                    ' the value.
                                    Case "MACCHINA.GUIDP_MACCHINA"
                                        'Dobbiamo assegnare il GUID del clone nuovo della linea come parent della macchina/componente clonata'

                                        If rowOriginal.IsNull("flLinea") = False Then
                                            If CType(rowOriginal("flLinea"), Boolean) = True Then
                                                rowNew(column) = gGUIDNew
                                                Continue For

                                            Else
                                                Dim clCount As clContatore = GetCounter()
                                                Dim clGUID As Guid = clCount.GetLinea(CType(rowNew("GUIDP_Progetto"), Guid))

                                                If clGUID = Guid.Empty Then
                                                    rowNew(column) = DBNull.Value
                                                Else
                                                    rowNew(column) = clGUID
                                                End If
                                                Continue For

                                            End If
                                        End If

                                    ' With no hazard link, GUID_SchemaVR moves to the copy for the
                                    ' current repetition; with too few copies it keeps the
                                    ' original value through the plain copy.
                                    Case "DOCFTVR.GUID_SCHEMAVR"
                                        'scenario caso di GUID_norPericolo'
                                        If rowOriginal.IsNull("GUID_norPericolo") = True AndAlso rowOriginal.IsNull(column) = False Then
                                            'regoliamo il suo riferimento a Master Pericolo'
                                            Dim GUIDOld As Guid = CType(rowOriginal(column), Guid)
                                            Dim gCopies() As Guid = dsIndex.FindCopiesGUID(GUIDOld)

                                            If gCopies IsNot Nothing AndAlso gCopies.Length >= CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent Then
                                                'prendo il guid della prima copia secondo l'ordine richiesto'
                                                'quella attuale siccome dobbiamo avere un valore lo inseriamo nell'ultimo elemento del vettore recuperato'
                                                rowNew(column) = gCopies(CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent - 1)
                                                Continue For
                                            End If

                                        End If

                                    ' In mode 2 the attachment points to the first copy of its
                                    ' blob; in other modes, or with no copy yet, it keeps the
                                    ' original blob.
                                    Case "RELRTFALLEGATO.GUID_FRABLOB"
                                        If cmdClone.SubCloneBlob = 2 Then
                                            Dim GUIDOld As Guid = CType(rowOriginal(column), Guid)
                                            Dim gCopies() As Guid = dsIndex.FindCopiesGUID(GUIDOld)

                                            If gCopies IsNot Nothing AndAlso gCopies.Length > 0 Then
                                                'prendo il primo Guid'
                                                rowNew(column) = gCopies(0)
                                                Continue For
                                            End If
                                        End If

                                End Select

                                ' A NewDate left at the default Date value changes nothing. When
                                ' set, it replaces every non-null Date value, and AutoIncrement
                                ' columns keep the value NewRow generated.
                                If cmdClone.NewDate <> Nothing AndAlso column.DataType Is GetType(Date) AndAlso rowOriginal.IsNull(column.ColumnName) = False Then
                                    rowNew(column) = cmdClone.NewDate

                                ElseIf column.AutoIncrement = False Then
                                    'vuol dire che non deve essere modificato nella logica da AutoIncrement
                                    'aggiorno con i valori precedent'
                                    rowNew(column) = If(rowOriginal.IsNull(column), DBNull.Value, rowOriginal(column))

                                End If
                        End Select

                    End If

                Next

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)
            rowNew = Nothing

        End Try

        Return rowNew

    End Function

    ''' <summary>
    ''' In-place variant used for a single repetition with AllowFakeCloneForSingleClone. Children
    ''' and attachments are visited first, while the row still holds its original key for
    ''' GetChildRows; then the row itself is rewritten through priCloneSingleRowOnce.
    ''' KeyNewFatherValue is not changed here, because child parent columns are remapped through the
    ''' index instead.
    ''' </summary>
    Private Function priCloneTables(sender As Interfaces.IDataObject, tableDB As DataTable, dsCEM As cemfuDataSet, cmdClone As DataObjectCommandClone, rowOriginal As DataRow, boSYSCol As Boolean) As Integer
        Dim i As Integer = 0
        Dim sRowOriginalName As String = String.Empty

        If cmdClone.Canceled = False Then
            If CType(cmdClone, DataObjectCommand).Progress.Level = 0 Then
                ' A single run counts as repetition 1, so a name without NewName becomes, for
                ' example, "Pressa (1)".
                CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent = 1
            End If

            Try
                Dim sRagioneSociale As String = If(tableDB.Columns.Contains("RagioneSociale") AndAlso rowOriginal.IsNull("RagioneSociale") = False, rowOriginal("RagioneSociale").ToString, String.Empty)
                Dim sCI As String = If(tableDB.Columns.Contains("CI") AndAlso rowOriginal.IsNull("CI") = False, rowOriginal("CI").ToString, String.Empty)
                Dim sTitolo As String = If(tableDB.Columns.Contains("Titolo") AndAlso rowOriginal.IsNull("Titolo") = False, rowOriginal("Titolo").ToString, String.Empty)
                Dim sDS As String = If(tableDB.Columns.Contains("DS") AndAlso rowOriginal.IsNull("DS") = False, rowOriginal("DS").ToString, String.Empty)

                If String.IsNullOrEmpty(sRagioneSociale) = False Then
                    sRowOriginalName = sRagioneSociale
                ElseIf String.IsNullOrEmpty(sCI) = False AndAlso String.IsNullOrEmpty(sTitolo) = False Then
                    sRowOriginalName = String.Format("{0} - {1}", sCI, sTitolo)
                ElseIf String.IsNullOrEmpty(sCI) = False Then
                    sRowOriginalName = sCI
                ElseIf String.IsNullOrEmpty(sTitolo) = False Then
                    sRowOriginalName = sTitolo
                ElseIf String.IsNullOrEmpty(sDS) = False Then
                    sRowOriginalName = If(sDS.Length >= 50, String.Concat(sDS.Substring(0, 49), "..."), sDS)

                Else
                    sRowOriginalName = String.Empty
                End If

            Catch ex As Exception
                sRowOriginalName = String.Empty
                BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)

            Finally
                If String.IsNullOrEmpty(sRowOriginalName) Then
                    sRowOriginalName = String.Format(BaseApp.GetString("Elemento in '{0}'"), tableDB.TableName)
                End If

            End Try

            ' Naming follows the same order as the copying overload.
            BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", sRowOriginalName)

            If cmdClone.SubClone = True Then
                Dim iTot As Integer = 0

                For Each relation As DataRelation In tableDB.ChildRelations
                    If relation.ChildTable.TableName <> relation.ParentTable.TableName Then
                        Dim tableChild As DataTable = relation.ChildTable
                        If CType(cmdClone, DataObjectCommand).ChildTables.Contains(tableChild.TableName) = True AndAlso dsCEM.Tables.Contains(tableChild.TableName) = True Then
                            If cmdClone.Canceled = True Then Exit For

                            CType(cmdClone, DataObjectCommand).Progress.Level += 1
                            iTot += priCloneTables(sender, tableChild, dsCEM, cmdClone, rowOriginal.GetChildRows(relation.RelationName))

                            CType(cmdClone, DataObjectCommand).Progress.Level -= 1
                        End If
                    End If
                Next

                'gestione allegati RTF'''''''''''''''''''''
                If cmdClone.SubCloneBlob <> 0 AndAlso tableDB.Columns.Contains("GUID") Then
                    'gestire qui il clone dei file allegati'
                    Dim rowsAllegato As cemfuDataSet.relRTFAllegatoRow() = dsCEM.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", rowOriginal("GUID").ToString))

                    If rowsAllegato IsNot Nothing AndAlso rowsAllegato.Length > 0 AndAlso cmdClone.Canceled = False Then
                        If cmdClone.SubCloneBlob = 2 Then
                            'carica le immagini utilizzate per l'RTF selezionato senza sovrascrivere i duplicati'
                            Dim strGUID_FRABLOBS As String = priGetFilterTableAdapter(rowsAllegato)
                            If String.IsNullOrEmpty(strGUID_FRABLOBS) = False Then
                                Dim strFilter As String
                                Dim rowsFRABLOB As cemfuDataSet.fraBLOBRow()

                                strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", strGUID_FRABLOBS)
                                rowsFRABLOB = dsCEM.fraBLOB.Select(strFilter)

                                If rowsFRABLOB IsNot Nothing AndAlso rowsFRABLOB.Length > 0 Then
                                    CType(cmdClone, DataObjectCommand).Progress.Level += 1
                                    For Each rowFRABLOB As cemfuDataSet.fraBLOBRow In rowsFRABLOB
                                        Dim gCopies() As Guid = CType(cmdClone.IndexDataset, clIndexDataset).FindCopiesGUID(CType(rowFRABLOB("GUID"), Guid))
                                        If gCopies Is Nothing OrElse gCopies.Length = 0 Then
                                            'se NON è un Clone-di-Clone, selezionandolo, ne trovo gli ID dei nodi del suo FT padre'
                                            'N.B.se è un Clone-di-Clone abbiamo già i nodi e non dobbiamo preoccuparcene'.
                                            iTot += priCloneTables(sender, dsCEM.fraBLOB, dsCEM, cmdClone, rowFRABLOB, True, 1)
                                        End If

                                    Next
                                    CType(cmdClone, DataObjectCommand).Progress.Level -= 1
                                End If

                            End If

                        End If

                        ' Attachments are rewritten in place at a raised level, where their parent
                        ' column is remapped through the index.
                        CType(cmdClone, DataObjectCommand).Progress.Level += 1
                        iTot += priCloneTables(sender, dsCEM.relRTFAllegato, dsCEM, cmdClone, rowsAllegato)
                        CType(cmdClone, DataObjectCommand).Progress.Level -= 1
                    End If

                End If

                i += iTot

            End If

            ' The row counts only when the rewrite succeeded, on top of the children counted
            ' above.
            If cmdClone.Canceled = False AndAlso priCloneSingleRowOnce(rowOriginal, tableDB, boSYSCol, cmdClone, cmdClone.IndexDataset) = True Then
                i += 1
            End If

            BaseApp.Current.GlobalLogger.LogLastProgressBar("Clone", sRowOriginalName, 1)
        End If

        Return i
    End Function

    ''' <summary>
    ''' Rewrites a loaded row in place instead of creating one. Keys come from
    ''' dsIndex.FindReplaceGUID rather than new GUIDs. A ParentColumns entry takes a non-empty
    ''' KeyNewFatherValue at the top level and is remapped through the index deeper down. Values
    ''' outside the special rules stay as loaded. It returns False if anything threw.
    ''' </summary>
    Private Function priCloneSingleRowOnce(ByRef rowOriginal As DataRow, ByRef tableDB As DataTable, boSYSCol As Boolean, cmdClone As DataObjectCommandClone, dsIndex As clIndexDataset) As Boolean
        Dim boRes As Boolean = False

        Try
            If rowOriginal IsNot Nothing AndAlso cmdClone.Canceled = False Then

                For Each column As DataColumn In tableDB.Columns
                    'potrebbe essere totalamente sostituito da una lettura delle metadata...'

                    Dim sTableColumn As String = String.Format("{0}.{1}", tableDB.TableName.ToUpperInvariant, column.ColumnName.ToUpperInvariant)
                    Dim sFunctionName As String = String.Format("GETTER.{0}", column.ColumnName.ToUpperInvariant)
                    Dim objFinder As Object = CType(cmdClone, DataObjectCommand).LoadParameters(String.Empty).Configuration(sFunctionName)

                    If objFinder Is Nothing Then
                        Dim param As DataAdapterLoadParameters = CType(cmdClone, DataObjectCommand).LoadParameters(tableDB.TableName)
                        If param IsNot Nothing Then
                            sFunctionName = String.Format("GETTER.{0}.{1}", tableDB.TableName.ToUpperInvariant, column.ColumnName.ToUpperInvariant)
                            objFinder = param.Configuration(sFunctionName)
                        End If
                    End If

                    If objFinder IsNot Nothing AndAlso TypeOf (objFinder) Is DataObjectCommandSingleFieldValueGetterDelegate Then
                        Dim DOCSFVGD As DataObjectCommandSingleFieldValueGetterDelegate = objFinder
                        Dim objParentID As Object = If(rowOriginal.IsNull(column.ColumnName), Nothing, rowOriginal(column))

                        objParentID = DOCSFVGD.Invoke(rowOriginal, objParentID, column.ColumnName, cmdClone)
                        ' The delegate result overwrites the loaded value directly, with Nothing
                        ' stored as DBNull.
                        rowOriginal(column) = If(objParentID Is Nothing, DBNull.Value, objParentID)

                    ElseIf ParentColumns.Contains(sTableColumn) Then
                        'è una colonna che simula un FK'
                        If CType(cmdClone, DataObjectCommand).Progress.Level = 0 Then
                            'in clone di primo livello la rimpiazziamo con la nuova chiave padre del VE passato'
                            'questa serve per gestire i cloni in VOLO dei figli delle linee'
                            If CType(cmdClone.KeyNewFatherValue, Guid) <> Guid.Empty Then rowOriginal(column) = cmdClone.KeyNewFatherValue

                        Else
                            'in clone di secondo livello ripariamo il GUIDP_Macchina puntando al nuovo GUID della linea clonata'
                            rowOriginal(column) = dsIndex.FindReplaceGUID(CType(rowOriginal(column), Guid))

                        End If

                    Else
                        'se non è previsto poi lo leggiamo From FuncList'.

                        Select Case column.ColumnName
                            Case "GUID" 'nel caso sia il ID primario lo rigeneriamo'
                                ' The primary key becomes the new GUID the index assigned to it
                                ' during FillIndex.
                                rowOriginal(column) = dsIndex.FindReplaceGUID(CType(rowOriginal(column), Guid))
                            Case "SYS"
                                rowOriginal(column) = DBNull.Value
                            Case Else
                                If CType(cmdClone, DataObjectCommand).Progress.Level = 0 Then

                                    'se siamo a livello 0, ovvero qui già siamo entrati in un profondità che non è quella del padre e dobbiamo vedere se forzare o meno qualche dato'
                                    'il caso di parent per ora è già gestito sopra, e se non c'è valore, lo si gestisce prendendolo dal padre, quindi non fa nulla'

                                    Dim sColumnName As String = column.ColumnName

                                    Select Case sColumnName
                                        Case "CI", "RagioneSociale"
                                            ' Same naming rules as the copying path, with the
                                            ' suffix or new name written over the loaded value.
                                            If cmdClone.IsRevision = False And String.IsNullOrEmpty(cmdClone.NewName) Then
                                                'è una copy senza revisione: aggiungiamo al suo CI il numero dell'iterazione usata per la clonazione'
                                                'in questo modo evitiamo la duplicazione del suo'
                                                Dim sCI As String = String.Format("{0} ({1})", If(rowOriginal.IsNull(column), String.Empty, rowOriginal(column).ToString), CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent)

                                                If column.MaxLength > 0 AndAlso sCI.Length > column.MaxLength Then sCI = sCI.Substring(0, column.MaxLength)
                                                rowOriginal(column) = sCI
                                                Continue For

                                            ElseIf String.IsNullOrEmpty(cmdClone.NewName) = False Then
                                                'se è cambiato il nome, lo sostituisci'
                                                Dim sName As String = cmdClone.NewName
                                                If column.MaxLength > 0 AndAlso sName.Length > column.MaxLength Then sName = sName.Substring(0, column.MaxLength)
                                                rowOriginal(column) = sName
                                                cmdClone.NewName = String.Empty
                                                Continue For

                                            End If

                                        Case "NodoDX", "NodoSX"
                                            ' Same rule as in the copying path: top-level
                                            ' FascicoloTecnico rows are reset so that OrderFT
                                            ' places them.
                                            If tableDB.TableName = "FascicoloTecnico" Then
                                                'gestiamo solo per il nodo e non anche per il padre nella copertura dei dati'
                                                rowOriginal(column) = 0
                                                Continue For
                                            End If


                                        Case Else
                                            ' Same revision numbering as the copying path, applied
                                            ' to the loaded row.
                                            If cmdClone.IsRevision = True Then
                                                Select Case sColumnName
                                                    Case "Revisione"
                                                        Dim iRevision As Integer = 0
                                                        If rowOriginal.IsNull(column) = False AndAlso IsNumeric(rowOriginal(column)) Then iRevision = CType(rowOriginal(column), Integer)
                                                        iRevision += CType(cmdClone, DataObjectCommand).Progress.RepeatCurrent
                                                        If iRevision > 99 Then iRevision = 1

                                                        rowOriginal(column) = iRevision.ToString("00")
                                                        Continue For
                                                    Case "dtRevisione"
                                                        rowOriginal(column.ColumnName) = Now
                                                        Continue For

                                                End Select

                                            End If

                                    End Select


                                End If

                                Select Case sTableColumn
                                    Case "MACCHINA.GUIDP_MACCHINA"
                                        'Dobbiamo assegnare il GUID del clone nuovo della linea come parent della macchina/componente clonata'

                                        If rowOriginal.IsNull("flLinea") = False Then
                                            If CType(rowOriginal("flLinea"), Boolean) = True Then
                                                ' A line whose GUIDP_Macchina holds its own GUID is
                                                ' remapped to its new GUID; other machines get
                                                ' GetLinea for the project already written into this
                                                ' row.
                                                rowOriginal(column) = dsIndex.FindReplaceGUID(CType(rowOriginal(column), Guid))
                                                Continue For

                                            Else
                                                Dim clCount As clContatore = GetCounter()
                                                Dim clGUID As Guid = clCount.GetLinea(CType(rowOriginal("GUIDP_Progetto"), Guid))

                                                If clGUID = Guid.Empty Then
                                                    rowOriginal(column) = DBNull.Value
                                                Else
                                                    rowOriginal(column) = clGUID
                                                End If
                                                Continue For

                                            End If
                                        End If

                                    Case "DOCFTVR.GUID_SCHEMAVR"
                                        'scenario caso di GUID_norPericolo'
                                        If rowOriginal.IsNull("GUID_norPericolo") = True AndAlso rowOriginal.IsNull(column) = False Then
                                            'regoliamo il suo riferimento a Master Pericolo'
                                            rowOriginal(column) = dsIndex.FindReplaceGUID(CType(rowOriginal(column), Guid))
                                            Continue For
                                        End If

                                    Case "RELRTFALLEGATO.GUID_FRABLOB"
                                        ' In mode 2 the attachment switches to the first copy of
                                        ' its blob; otherwise the loaded GUID stays.
                                        If cmdClone.SubCloneBlob = 2 Then
                                            Dim gCopies() As Guid = dsIndex.FindCopiesGUID(CType(rowOriginal(column), Guid))
                                            If gCopies IsNot Nothing AndAlso gCopies.Length > 0 Then
                                                'prendo il primo guid'
                                                rowOriginal(column) = gCopies(0)
                                                Continue For
                                            End If
                                        End If

                                End Select

                                ' Only the date override exists here, since values not matched by
                                ' a rule are already in place.
                                If cmdClone.NewDate <> Nothing AndAlso column.DataType Is GetType(Date) AndAlso rowOriginal.IsNull(column) = False Then
                                    rowOriginal(column) = cmdClone.NewDate

                                End If

                        End Select

                    End If

                Next

                ' AcceptChanges first leaves the row Unchanged, the only state from which SetAdded
                ' is allowed, so a later update inserts it as a new record.
                rowOriginal.AcceptChanges()
                rowOriginal.SetAdded()

                boRes = True

            End If


        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Clone", Log.enGlobalLoggerSeverity.Warning, ex)
            ' A failure part way through can leave some columns already rewritten while the row
            ' keeps its previous state.
            boRes = False
        End Try

        Return boRes

    End Function

    ''' <summary>
    ''' Appends, depth first, every table reachable through child relations that is in the dataset
    ''' and not yet listed. Each table is added before its own children are walked, so a relation
    ''' cycle stops at the Contains check. The "docFTASScheda" table and everything below it are
    ''' skipped with a warning. It returns the number of tables added.
    ''' </summary>
    Private Function priAddChildTables(table As DataTable, ds As DataSet, cmdClone As DataObjectCommandClone) As Integer
        Dim iTot As Integer = 0

        For Each relation As DataRelation In table.ChildRelations
            Dim tableChild As DataTable = relation.ChildTable

            If ds.Tables.Contains(tableChild.TableName) = True AndAlso CType(cmdClone, DataObjectCommand).ChildTables.Contains(tableChild.TableName) = False Then
                'abbiamo anche tutto il FT nel dataset quindi aggiungiamolo'

                If tableChild.TableName <> "docFTASScheda" Then
                    CType(cmdClone, DataObjectCommand).ChildTables.Add(tableChild.TableName)
                    iTot += 1
                    ' Adds the tables added below this child to the count, so the caller receives
                    ' the total for the whole subtree.
                    iTot += priAddChildTables(tableChild, ds, cmdClone)
                Else
                    'logga l'errore nel fatto cha fanno clone di una copia elettronica; qui
                    BaseApp.Current.GlobalLogger.AppendLine("Clone", Log.enGlobalLoggerSeverity.Warning, "Legacy assessments are not supported by this version of the software")
                End If

            End If

        Next

        Return iTot
    End Function

#End Region

#Region " LISTAGGIO FASCICOLO TECNICO "

    ''' <summary>
    ''' Opens room for one more child under a parent in the nested FascicoloTecnico numbering and
    ''' returns the child's bounds. For example, with parent 1..4 holding child 2..3, the new child
    ''' gets 4..5, rows with NodoDX of 4 or more gain 2 (parent becomes 1..6), and rows with NodoSX
    ''' above 4 gain 2. With no parent the child gets 1..2.
    ''' </summary>
    Private Function priAppendSingleItemToFTParent(ByRef dsCEM As cemfuDataSet, rowFTParent As cemfuDataSet.FascicoloTecnicoRow) As Tuple(Of Integer, Integer)
        'dato in input il GUID di un Parente dell'Alberatura (la macchina/progetto o qualunque sezione con FT1 come FT"
        'viene aperto lo spazio nel parent per ospitare un nodo aggiuntivo Figlio.

        Dim iNodoSX As Integer = 0
        Dim iNodoDX As Integer = 0

        If rowFTParent IsNot Nothing Then
            Dim sFilterBase As String = " NodoDX >= {0} {1} "
            ' Only rows of the parent's machine are shifted, so other machines' trees in the same
            ' table are untouched.
            Dim sFilterMacchina As String = String.Format(" AND ( GUIDP_Macchina = '{0}' )", rowFTParent.GUIDP_Macchina)
            Dim sFilter As String
            Dim rowsVeloci() As cemfuDataSet.FascicoloTecnicoRow

            ' The row being placed still has 0 and 0, so neither shift filter selects it.
            iNodoSX = rowFTParent.NodoDX
            iNodoDX = iNodoSX + 1

            sFilter = String.Format(sFilterBase, iNodoSX, sFilterMacchina)
            rowsVeloci = dsCEM.FascicoloTecnico.Select(sFilter)
            If rowsVeloci IsNot Nothing AndAlso rowsVeloci.Length > 0 Then
                For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In rowsVeloci
                    'aggiorno partendo dal basso 
                    rowFT.NodoDX = rowFT.NodoDX + 2
                Next
            End If

            ' Strictly greater: only nodes that start after the insertion point move to the right.
            sFilterBase = " NodoSX > {0} {1} "
            rowsVeloci = dsCEM.FascicoloTecnico.Select(String.Format(sFilterBase, iNodoSX, sFilterMacchina))
            If rowsVeloci IsNot Nothing AndAlso rowsVeloci.Length > 0 Then
                For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In rowsVeloci
                    'aggiorno partendo dal basso 
                    rowFT.NodoSX = rowFT.NodoSX + 2
                Next
            End If

        Else
            'nella macchina non ci sono nodi FT"
            'siamo noi il primo'
            iNodoSX = 1
            iNodoDX = 2

        End If

        Return New Tuple(Of Integer, Integer)(iNodoSX, iNodoDX)

    End Function

    ''' <summary>
    ''' Joins the fraBLOB GUIDs of the given attachments with ";", for example "g1;g2", for use in a
    ''' text containment filter; returns an empty string when none qualify, and callers then copy no
    ''' blobs.
    ''' </summary>
    Private Function priGetFilterTableAdapter(ByRef rowsRels As cemfuDataSet.relRTFAllegatoRow()) As String
        Dim sFilter As String = Nothing
        Dim sbFilter As StringBuilder = Nothing

        If rowsRels IsNot Nothing AndAlso rowsRels.Length > 0 Then
            For Each RTFAllegato As cemfuDataSet.relRTFAllegatoRow In rowsRels
                ' Only attachments whose blob row is loaded in the dataset contribute; the others
                ' keep pointing at their original blob when copied.
                If CType(RTFAllegato.fraBLOBRow, cemfuDataSet.fraBLOBRow) IsNot Nothing Then

                    Dim gGUID_BLOB As Guid = RTFAllegato.GUID_fraBLOB
                    If sbFilter Is Nothing Then
                        sbFilter = New StringBuilder(gGUID_BLOB.ToString)
                    Else
                        sbFilter.Append(";")
                        sbFilter.Append(gGUID_BLOB.ToString)
                    End If
                End If

            Next

            If sbFilter IsNot Nothing Then sFilter = sbFilter.ToString

        End If

        Return If(sFilter Is Nothing, String.Empty, sFilter)

    End Function

#End Region

End Class
