' Reads, writes and runs named commands for the Macchina table of the typed cemfuDataSet, with
' every entry point wrapped in the library's Before/After helper hooks. Fill picks a table-adapter
' query from the command's key type and then loads only the child tables named in
' command.ChildTables, in a fixed order. Update writes pending changes table by table, first
' restoring deleted machine rows so they can be rewritten before they are removed. Execute
' dispatches on the command name to the process-schema load/save pair, a parent-link reset, a
' project list or FillIndex. FillIndex queries the database directly to build a tree index and
' hands the collected machine GUIDs to sibling data objects obtained through FactoryParent.
#Region " Option "

Option Explicit On
Option Infer On

#End Region

#Region " Imports "

Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports System.Text
Imports System.Data.SqlClient
Imports Jallavik.DataObjects.Library
Imports Library = Jallavik.DataObjects.Library

#End Region

''' <summary>
''' The attribute pairs the class with the strings "cemfu.sqlclient" and "Macchina"; the second one
''' is also the default value of the Table property.
''' </summary>
<DataObject("cemfu.sqlclient", "Macchina")>
Public Class doMacchina
    Implements Library.Interfaces.IDataObject(Of DataSet)

#Region " Technical Methods "

    ''' <summary>
    ''' Riempie il dataset in modo incrementale con gli oggetti richiesti dal comando.
    ''' Per specificare l'errore da associare al comando, assegnare la proprietà
    ''' <see cref="Library.DataObjectCommand.LastException"/>.
    ''' </summary>
    ''' <param name="ds">DataSet da riempire.</param>
    ''' <param name="command">Comando specificato.</param>
    ''' <returns>DataSet riempito.</returns>
    ''' <remarks></remarks>
    Public Function Fill(ByVal ds As DataSet, ByVal command As Library.DataObjectCommand) As DataSet Implements Library.Interfaces.IDataObject(Of DataSet).Fill

        ' When the pre-fill hook refuses, ds comes back untouched and AfterFill never runs.
        If Not Library.DataObjectHelper.BeforeFill(Me, ds, command) Then Return ds

        ' The helper reads the key type and key values from command, and it calls cmdhelper_Filter
        ' whenever rows have to be selected from memory. It is disposed when this Using block
        ' ends, which includes the early returns.
        Using cmdhelper As New Library.DataObjectCommandHelper(Of MacchinaRow, MacchinaDataTable)(command,
                                                                                                  AddressOf cmdhelper_Filter)

            ' A disabled helper ends the fill at once. The dataset is returned without any query
            ' and without the AfterFill hook.
            If Not cmdhelper.Enabled Then Return ds

            ' Every table below is reached through this typed reference. ds therefore has to be a
            ' cemfuDataSet for the adapters to have a target table.
            Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)
            ' GUIDReport stays empty unless the FascicoloTecnico branch finds a usable row. It is
            ' the only way the ReportHeaderViewer load further down can be enabled.
            Dim Rows As Integer = 0
            Dim GUIDReport As Guid = Guid.Empty

            Using TA_Macchina As New MacchinaTableAdapter

                ' The parameters stored under the empty key belong to the main table. Only when
                ' they exist do they override the adapter's ClearBeforeFill and FillLoadOption;
                ' otherwise the adapter keeps its own defaults.
                If command.LoadParameters(String.Empty) IsNot Nothing Then

                    TA_Macchina.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    TA_Macchina.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption

                End If

                ' The key type chooses the query. Item loads one machine by GUID, Parent loads the
                ' machines of one project, and the two list types take a semicolon-separated
                ' string of GUIDs. Any other key type loads the whole table.
                Select Case cmdhelper.KeyType

                    Case Library.Enums.enKeyType.Item

                        Rows = TA_Macchina.FillByMacchinaGUID(dsCEM.Macchina,
                                                              cmdhelper.SingleRecord)

                        ' Se la macchina è una sottomacchina, allora carica le linee
                        ' (ha senso per il comando SelectItems della relazione
                        ' Macchine/Componenti).

                        If command.ChildTables.Contains("Componente") Then

                            ' A separate adapter instance runs the line query into the same
                            ' Macchina table, and its row count is added to Rows. The
                            ' LoadParameters settings were applied only to TA_Macchina, so they
                            ' are not copied onto this instance.
                            Using TA_Linea As New MacchinaTableAdapter

                                Rows += TA_Linea.FillByLineaGUID(dsCEM.Macchina,
                                                                 cmdhelper.SingleRecord)

                            End Using

                        End If

                    Case Library.Enums.enKeyType.Parent

                        Rows = TA_Macchina.FillByProgettoGUID(dsCEM.Macchina,
                                                              cmdhelper.SingleRecord)

                    Case Library.Enums.enKeyType.ItemList

                        ' MultipleRecords is passed as one string together with the ";" separator,
                        ' for example "guidA;guidB". The splitting is done by the adapter's query.
                        Rows = TA_Macchina.FillByItemList(dsCEM.Macchina,
                                                          cmdhelper.MultipleRecords,
                                                          ";")

                    Case Library.Enums.enKeyType.ParentList

                        Rows = TA_Macchina.FillByParentList(dsCEM.Macchina,
                                                            cmdhelper.MultipleRecords,
                                                            ";")

                    Case Else

                        ' Case Else fills the complete Macchina table with no key at all.
                        Rows = TA_Macchina.Fill(dsCEM.Macchina)

                End Select

            End Using

            ' Each child table is loaded only when its name is listed in command.ChildTables. Each
            ' one can have its own LoadParameters, looked up by the table name.
            If command.ChildTables.Contains("relMacchinaNorma") Then

                Using TA_relMacchinaNorma As New relMacchinaNormaTableAdapter

                    If command.LoadParameters("relMacchinaNorma") IsNot Nothing Then

                        TA_relMacchinaNorma.ClearBeforeFill = command.LoadParameters("relMacchinaNorma").ClearBeforeFill
                        TA_relMacchinaNorma.GetAdapter.FillLoadOption = command.LoadParameters("relMacchinaNorma").FillLoadOption

                    End If

                    ' The key type of the main command is reused here. Item reads the relations of
                    ' the single machine, and ItemList treats the machine GUID list as the parent
                    ' list for this table.
                    Select Case cmdhelper.KeyType

                        Case Library.Enums.enKeyType.Item

                            TA_relMacchinaNorma.FillByMacchinaGUID(dsCEM.relMacchinaNorma,
                                                            cmdhelper.SingleRecord)


                        Case Library.Enums.enKeyType.Parent

                            TA_relMacchinaNorma.FillByMacchinaGUID(dsCEM.relMacchinaNorma,
                                                            cmdhelper.SingleRecord)

                        Case Library.Enums.enKeyType.ItemList

                            ' For relMacchinaNorma the machines are the parents, which is why a
                            ' list of machine GUIDs goes to FillByParentList.
                            TA_relMacchinaNorma.FillByParentList(dsCEM.relMacchinaNorma,
                                                              cmdhelper.MultipleRecords,
                                                              ";")

                        Case Library.Enums.enKeyType.ParentList

                        Case Else

                            TA_relMacchinaNorma.Fill(dsCEM.relMacchinaNorma)

                    End Select

                End Using

            End If

            If command.ChildTables.Contains("FascicoloTecnico") Then

                Using TA_FascicoloTecnico As New FascicoloTecnicoTableAdapter

                    If command.LoadParameters("FascicoloTecnico") IsNot Nothing Then

                        TA_FascicoloTecnico.ClearBeforeFill = command.LoadParameters("FascicoloTecnico").ClearBeforeFill
                        TA_FascicoloTecnico.GetAdapter.FillLoadOption = command.LoadParameters("FascicoloTecnico").FillLoadOption

                    End If

                    Select Case cmdhelper.KeyType

                        ' Item and Parent are the only key types that can set GUIDReport. The
                        ' other key types either take the list query or load nothing into
                        ' FascicoloTecnico.
                        Case Library.Enums.enKeyType.Item, Library.Enums.enKeyType.Parent

                            TA_FascicoloTecnico.FillByMacchinaGUID(dsCEM.FascicoloTecnico,
                                                                cmdhelper.SingleRecord)

                            ' Ottieni il GUID FascicoloTecnico in modo da evitare un left join successivo.
                            GUIDReport = Guid.Empty
                            ' Only the first row is inspected. A row in the Deleted state has no
                            ' current values to read, so the state test must come before the GUID
                            ' read.
                            If dsCEM.FascicoloTecnico.Rows.Count > 0 AndAlso
                                dsCEM.FascicoloTecnico(0).RowState <> DataRowState.Deleted Then

                                GUIDReport = dsCEM.FascicoloTecnico(0).GUID

                            End If


                        Case Library.Enums.enKeyType.ItemList

                            TA_FascicoloTecnico.FillByParentList(dsCEM.FascicoloTecnico,
                                                              cmdhelper.MultipleRecords,
                                                              ";")

                    End Select

                End Using

            End If

            ' Because the operator is And, both operands are evaluated. The header loads only when
            ' ReportHeaderViewer is requested and GUIDReport was set. For example, an ItemList
            ' command that lists ReportHeaderViewer but not FascicoloTecnico loads no header.
            If command.ChildTables.Contains("ReportHeaderViewer") And GUIDReport <> Guid.Empty Then

                Using TA_ReportHeaderViewer As New ReportHeaderViewerTableAdapter

                    If command.LoadParameters("ReportHeaderViewer") IsNot Nothing Then

                        TA_ReportHeaderViewer.ClearBeforeFill = command.LoadParameters("ReportHeaderViewer").ClearBeforeFill
                        TA_ReportHeaderViewer.GetAdapter.FillLoadOption = command.LoadParameters("ReportHeaderViewer").FillLoadOption

                    End If

                    ' The header rows are selected by the document GUID taken from the
                    ' technical-file row above.
                    TA_ReportHeaderViewer.FillByDocGUID(dsCEM.ReportHeaderViewer,
                                                        GUIDReport)

                End Using

            End If

        End Using

        ' This point is reached only when neither early return fired, so skipped fills never call
        ' AfterFill.
        Library.DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function
    ''' <summary>
    ''' Effettua le modifiche in database delle modifiche apportate al dataset (riversamento delle modifiche).
    ''' Per specificare l'errore da associare al comando, assegnare la proprietà
    ''' <see cref="Library.DataObjectCommand.LastException"/>.
    ''' </summary>
    ''' <param name="ds">DataSet da aggiornare.</param>
    ''' <param name="command">Comando specificato.</param>
    ''' <returns>DataSet con le modifiche accettate o, in caso di errore, rigettate.</returns>
    ''' <remarks></remarks>
    Public Function Update(ByVal ds As DataSet,
                           ByVal command As Library.DataObjectCommand) As DataSet Implements Library.Interfaces.IDataObject(Of DataSet).Update

        ' Unlike Execute, Update does not replace a non-typed dataset. The typed reference is
        ' handed straight to the hooks.
        Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' A refused pre-update hook returns ds without touching command.ReturnValue or
        ' CommandState.
        If Not Library.DataObjectHelper.BeforeUpdate(Me,
                                                     dsCEM,
                                                     command) Then Return ds

        Dim Rows As Integer = 0
        ' The summary grows as each table is written, for example " returns  fraBLOB=1 Macchina=2
        ' relMacchinaNorma=0 relMacchinaNorma=1 Macchina=1". Any exception message is appended to
        ' it as well. The Finally block publishes it in command.ReturnValue.
        Dim ReturnStr As String = " returns "
        Dim RowsDeleted As Integer = 0
        ' These are the Macchina rows that were marked deleted before any write began. The main
        ' write, the delayed delete and the Finally restore all work on this same array.
        Dim selDeleted() As MacchinaRow = Nothing

        Try

            Using TA_Macchina As New MacchinaTableAdapter

                ' Select with DataViewRowState.Deleted returns only the rows that are pending
                ' deletion. The cast gives typed rows.
                selDeleted =
                    CType(dsCEM.Macchina.Select(Nothing,
                                                Nothing,
                                                DataViewRowState.Deleted),
                          MacchinaRow())

                If selDeleted IsNot Nothing AndAlso selDeleted.Length > 0 Then

                    ' Each deleted row is first brought back to Unchanged, and its GUIDP_Macchina
                    ' is then set to null, which makes it Modified. The main update therefore
                    ' writes it as an update before it is deleted again. Trace: Deleted, then
                    ' RejectChanges gives Unchanged, SetNull gives Modified, the write at the main
                    ' update follows, Delete gives Deleted, and the write at the delayed delete
                    ' removes it.
                    For Each rowDeleted As MacchinaRow In selDeleted

                        rowDeleted.RejectChanges()
                        rowDeleted.SetGUIDP_MacchinaNull()

                    Next

                End If

                ' Only fraBLOB inserts and edits are written here, before the machines. Its
                ' deletions wait until after the Macchina deletions.
                If command.ChildTables.Contains("fraBLOB") Then

                    Using TA_fraBLOB As New fraBLOBTableAdapter

                        ' ModifiedCurrent Or Added picks up new and edited rows only. Pending
                        ' deletions are left for later passes.
                        Rows = TA_fraBLOB.Update(dsCEM.fraBLOB.Select(Nothing,
                                                                      Nothing,
                                                                      DataViewRowState.ModifiedCurrent Or
                                                                      DataViewRowState.Added))

                        ReturnStr &= " fraBLOB=" & CStr(Rows)

                    End Using

                End If

                ' The sort " flLinea DESC " puts rows whose flLinea is true ahead of the others,
                ' so line machines are written first. The machine rows restored above are included
                ' here because they are now Modified.
                Rows = TA_Macchina.Update(dsCEM.Macchina.Select(Nothing,
                                                            " flLinea DESC ",
                                                            DataViewRowState.ModifiedCurrent Or
                                                            DataViewRowState.Added))

                ReturnStr &= " Macchina=" & CStr(Rows)

                If command.ChildTables.Contains("FascicoloTecnico") Then

                    Using TA_FascicoloTecnico As New FascicoloTecnicoTableAdapter

                        ' For FascicoloTecnico only new and edited rows are written. No deletion
                        ' pass follows for this table.
                        Rows = TA_FascicoloTecnico.Update(dsCEM.FascicoloTecnico.Select(Nothing,
                                                                                 Nothing,
                                                                                 DataViewRowState.ModifiedCurrent Or
                                                                                 DataViewRowState.Added))

                        ReturnStr &= " FascicoloTecnico=" & CStr(Rows)

                    End Using

                End If

                If command.ChildTables.Contains("relMacchinaNorma") Then

                    Using TA_relMacchinaNorma As New relMacchinaNormaTableAdapter

                        ' relMacchinaNorma gets two passes, adds and edits first and deletions
                        ' second. Each pass appends its own "relMacchinaNorma=" count to the
                        ' summary.
                        Rows = TA_relMacchinaNorma.Update(dsCEM.relMacchinaNorma.Select(Nothing,
                                                                                        Nothing,
                                                                                        DataViewRowState.ModifiedCurrent Or
                                                                                        DataViewRowState.Added))

                        ReturnStr &= " relMacchinaNorma=" & CStr(Rows)

                        Rows = TA_relMacchinaNorma.Update(dsCEM.relMacchinaNorma.Select(Nothing,
                                                                                      Nothing,
                                                                                      DataViewRowState.Deleted))

                        ReturnStr &= " relMacchinaNorma=" & CStr(Rows)

                    End Using

                End If

                ' The restored rows are marked deleted again and written in one call. A successful
                ' write accepts the deletion and detaches them from the table.
                If selDeleted IsNot Nothing AndAlso selDeleted.Length > 0 Then

                    For Each rowDeleted As MacchinaRow In selDeleted

                        rowDeleted.Delete()

                    Next

                    RowsDeleted = TA_Macchina.Update(selDeleted)

                End If

                ' The fraBLOB deletions run after the machine deletions. Their own Try means a
                ' failure here is only logged; the command is not aborted and the Macchina summary
                ' is still appended.
                Try

                    If command.ChildTables.Contains("fraBLOB") Then

                        Using TA_fraBLOB As New fraBLOBTableAdapter

                            Rows = TA_fraBLOB.Update(dsCEM.fraBLOB.Select(Nothing,
                                                                          Nothing,
                                                                          DataViewRowState.Deleted))

                            ReturnStr &= " fraBLOB=" & CStr(Rows)

                        End Using

                    End If

                Catch ex As Exception

                    BaseApp.Current.GlobalLogger.Append(ex)

                End Try

                ' Macchina therefore appears twice in the summary: the count of added and edited
                ' rows first, then the count of deleted rows.
                ReturnStr &= " Macchina=" & CStr(RowsDeleted)

            End Using

        Catch exDB As DBConcurrencyException

            ' A concurrency conflict is recorded like any other failure. The message goes into the
            ' summary, the exception into LastException, and the command is marked Aborted.
            ReturnStr &= " " & exDB.Message

            command.LastException = exDB
            command.CommandState = Library.Enums.enDataObjectCommandState.Aborted

        Catch ex As Exception

            ReturnStr &= " " & ex.Message

            command.LastException = ex
            command.CommandState = Library.Enums.enDataObjectCommandState.Aborted

        Finally

            ' The summary is published whether the writes succeeded or failed.
            command.ReturnValue = ReturnStr

            ' Restored rows that were not written as deletions are marked deleted again.
            If selDeleted IsNot Nothing Then
                ' If a failure stopped the run between the restore and the delayed delete, the
                ' rows are still Unchanged or Modified. Deleting them again keeps the caller's
                ' pending deletions for a later retry. Rows already Deleted, or Detached by a
                ' successful write, are skipped.
                For Each rowDeleted As MacchinaRow In selDeleted
                    If rowDeleted.RowState <> DataRowState.Deleted AndAlso rowDeleted.RowState <> DataRowState.Detached Then rowDeleted.Delete()
                Next
            End If

        End Try

        ' Exceptions are caught above, so AfterUpdate runs after both success and failure. The
        ' hook can inspect CommandState to tell them apart.
        Library.DataObjectHelper.AfterUpdate(Me,
                                             dsCEM,
                                             command)

        Return ds

    End Function
    ''' <summary>
    ''' Esegue il comando specificato sul dataset.
    ''' Per specificare l'errore da associare al comando, assegnare la proprietà
    ''' <see cref="Library.DataObjectCommand.LastException"/>.
    ''' </summary>
    ''' <param name="ds">DataSet su cui effettuare le modifiche prima del riempimento dello stesso.</param>
    ''' <param name="command">Comando specificato.</param>
    ''' <returns>DataSet con le modifiche effettuate.</returns>
    ''' <remarks></remarks>
    Public Function Execute(ByVal ds As DataSet,
                            ByVal command As Library.DataObjectCommand) As DataSet Implements Library.Interfaces.IDataObject(Of DataSet).Execute

        ' Execute accepts any DataSet.
        Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' When ds is not a cemfuDataSet, a new empty typed dataset takes its place. The final
        ' return hands back that new instance, not ds.
        If dsCEM Is Nothing Then

            dsCEM = New cemfuDataSet

        End If

        ' A refused pre-execute hook returns the caller's original ds, not the replacement
        ' dataset.
        If Not Library.DataObjectHelper.BeforeExecute(Me, dsCEM, command) Then Return ds

        Using cmdhelper As Library.DataObjectCommandHelper(Of MacchinaRow, MacchinaDataTable) =
              New Library.DataObjectCommandHelper(Of MacchinaRow, MacchinaDataTable)(command, AddressOf cmdhelper_Filter)

            ' Exit Function leaves the function result at its default, so the caller receives
            ' Nothing and AfterExecute does not run.
            If Not cmdhelper.Enabled Then Exit Function

            ' The command name is compared in lower case, so "FillIndex" and "fillindex" are the
            ' same. Names that match no case run only the hooks.
            Select Case CStr(command.Name).ToLowerInvariant

                Case "loadtiposchemaprocesso"

                    Dim bLoaded As Boolean = False
                    ' The helper selects the target machines from the in-memory table through
                    ' cmdhelper_Filter, using the command's key.
                    Dim selMacchinaRows() As MacchinaRow = cmdhelper.Filter(dsCEM.Macchina)

                    If selMacchinaRows IsNot Nothing AndAlso
                        selMacchinaRows.Length > 0 Then

                        ' If the caller stored a Dictionary(Of Guid, DataSet) in ReturnValue
                        ' beforehand, every selected machine gets an entry. Otherwise only the
                        ' first selected machine is loaded, and its schema DataSet becomes the new
                        ' ReturnValue.
                        If command.ReturnValue IsNot Nothing AndAlso
                            TypeOf command.ReturnValue Is Dictionary(Of Guid, DataSet) Then

                            bLoaded = LoadTipoSchemaProcesso(dsCEM, command, selMacchinaRows, command.ReturnValue)

                        Else

                            command.ReturnValue = LoadTipoSchemaProcesso(dsCEM, command, selMacchinaRows(0))
                            bLoaded = command.ReturnValue IsNot Nothing

                        End If

                    End If

                    ' With no selected machines, or no schema in single mode, ReturnValue is
                    ' cleared, and a caller-supplied dictionary is dropped along with it.
                    If Not bLoaded Then

                        command.ReturnValue = Nothing

                    End If

                ' The save case mirrors the load case. ReturnValue carries the input, either a
                ' dictionary keyed by machine GUID or one DataSet, and it is left in place when
                ' the save succeeds.
                Case "savetiposchemaprocesso"

                    Dim bSaved As Boolean = False
                    Dim selMacchinaRows() As MacchinaRow = cmdhelper.Filter(dsCEM.Macchina)

                    If selMacchinaRows IsNot Nothing AndAlso
                        selMacchinaRows.Length > 0 Then

                        If command.ReturnValue IsNot Nothing AndAlso
                            TypeOf command.ReturnValue Is Dictionary(Of Guid, DataSet) Then

                            bSaved = SaveTipoSchemaProcesso(dsCEM, command, selMacchinaRows, CType(command.ReturnValue, Dictionary(Of Guid, DataSet)))

                        Else

                            ' When ReturnValue is Nothing, Nothing is passed as the DataSet. The
                            ' single-row save then clears SchemaFT on the first selected machine
                            ' and still reports True.
                            bSaved = SaveTipoSchemaProcesso(dsCEM, command, selMacchinaRows(0), CType(command.ReturnValue, DataSet))

                        End If

                    End If

                    If Not bSaved Then

                        command.ReturnValue = Nothing

                    End If

                ' Every machine row loses its GUIDP_Macchina and flLinea values. The changes are
                ' then written through Update with the same command.
                Case "resetguidp"

                    For Each rowMacc As MacchinaRow In dsCEM.Macchina.Rows

                        rowMacc.SetGUIDP_MacchinaNull()
                        rowMacc.SetflLineaNull()

                    Next

                    ' Update stores its summary string in ReturnValue, and this assignment
                    ' replaces it with the returned dataset.
                    command.ReturnValue = Update(ds, command)

                Case "getprogetti"

                    Dim filter As String = String.Empty

                    ' Whatever KeyValue holds is converted to text and used as a DataView
                    ' RowFilter expression over the project view.
                    If command.KeyValue IsNot Nothing Then

                        filter = command.KeyValue.ToString

                    End If

                    Using TA As New ProgettoAziendaViewTableAdapter

                        TA.Fill(dsCEM.ProgettoAziendaView)

                        If Not String.IsNullOrEmpty(filter) Then

                            dsCEM.ProgettoAziendaView.DefaultView.RowFilter = CStr(filter)

                        End If

                        ' The result is the table's DefaultView, which still carries the filter
                        ' set above, so the caller receives a filtered live view rather than a
                        ' copy of the rows.
                        command.ReturnValue = dsCEM.ProgettoAziendaView.DefaultView

                    End Using

                    ' The project-line view is loaded only on request. A failure here is logged
                    ' and does not change ReturnValue.
                    If command.ChildTables.Contains("ProgettoLineaView") Then

                        Try

                            Using TA As New ProgettoLineaViewTableAdapter

                                TA.Fill(dsCEM.ProgettoLineaView)

                            End Using

                        Catch ex As Exception

                            BaseApp.Current.GlobalLogger.Append(ex)

                        End Try

                    End If

                Case "fillindex"

                    ' FillIndex itself reads ReturnValue as an index to extend, so an index placed
                    ' there by the caller is filled further and then returned.
                    command.ReturnValue = FillIndex(ds, command)

            End Select

        End Using

        Library.DataObjectHelper.AfterExecute(Me,
                                              dsCEM,
                                              command)

        ' The typed dataset is returned, which may be the replacement created at the start.
        Return dsCEM

    End Function

#End Region

#Region " Companion "

    ''' <summary>
    ''' Lista dei <see cref="Library.Interfaces.IDataObjectCompanion">DataObjectCompanion</see>
    ''' associate al DataObject corrente. L'utilizzatore può aggiungere
    ''' all'elenco delle proprie classi <see cref="Library.Interfaces.IDataObjectCompanion">DataObjectCompanion</see>
    ''' che verranno eseguite nell'ordine determinato dal codice:
    ''' <example>
    ''' <code>
    ''' ' Crea una nuova classe DataObjectCompanion
    ''' Dim dco As DataObjectCompanion = New DataObjectCompanion()
    ''' 
    ''' ' Aggiunge il companion
    ''' DataObject.Companions.Add(dco);
    ''' </code>
    ''' </example>
    ''' <note>
    ''' L'ordine di esecuzione è FIFO (First In First Out), per cui una volta aggiunta la classe, ogni callback associato viene
    ''' - invocato prima dell'esecuzione dell'omonimo callback del DataObject ("Before");
    ''' - invocato subito dopo l'esecuzione dell'omonimo callback del DataObject ("After").
    ''' </note>
    ''' </summary>
    ''' <value>Elenco delle classi <see cref="Library.Interfaces.IDataObjectCompanion">IDataObjectCompanion</see>.</value>
    ''' <returns>Elenco delle classi IDataObjectCompanion.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Companions As List(Of Library.Interfaces.IDataObjectCompanion) Implements Library.Interfaces.IDataObject(Of DataSet).Companions
        Get
            ' The list is created on first access with an initial capacity of 10. Every caller
            ' then shares the same instance for the life of this object.
            If Me.lisCompanions Is Nothing Then
                Me.lisCompanions = New List(Of Library.Interfaces.IDataObjectCompanion)(10)
            End If
            Return Me.lisCompanions
        End Get
    End Property
    Private lisCompanions As List(Of Library.Interfaces.IDataObjectCompanion) = Nothing

#End Region

#Region " DataObjectFactory definition "

    ''' <summary>
    ''' Oggetto a cui il DataObject fa riferimento.
    ''' <newpara><b>Deve</b> essere impostata alla sua creazione dalla Factory.
    ''' </newpara>
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FactoryParent As Library.DataObjectFactory Implements Library.Interfaces.IDataObject(Of DataSet).FactoryParent

#End Region

#Region " Properties "

    ''' <summary>
    ''' Tabella associata al DataObject.
    ''' <newpara>Di default, il nome è "Macchina".</newpara>
    ''' </summary>
    ''' <value>Tabella associata al DataObject.</value>
    ''' <returns>Tabella associata al DataObject.</returns>
    ''' <remarks></remarks>
    Public Property Table As String Implements Library.Interfaces.IDataObject(Of DataSet).Table
        Get
            ' A null or empty name falls back to "Macchina". Assigning an empty string therefore
            ' restores the default on the next read.
            If String.IsNullOrEmpty(Me.sDataObjectTable) Then
                Me.sDataObjectTable = "Macchina"
            End If
            Return Me.sDataObjectTable
        End Get
        Set(ByVal value As String)
            Me.sDataObjectTable = value
        End Set
    End Property
    ''' <summary>
    ''' Tabella assegnata al DataObject,
    ''' </summary>
    ''' <remarks></remarks>
    Private sDataObjectTable As String = String.Empty
#End Region

#Region " Overloaded Methods "

    ''' <summary>
    ''' The helper calls this to select rows from a table in memory. It builds a DataTable.Select
    ''' expression from the same key type and key values that Fill uses for its queries.
    ''' </summary>
    Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.MacchinaRow, cemfuDataSet.MacchinaDataTable),
                                 ByVal e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.MacchinaRow, cemfuDataSet.MacchinaDataTable))

        Dim sFilter As String = String.Empty

        Select Case sender.KeyType
            Case Library.Enums.enKeyType.Item
                sFilter = String.Format(" GUID = '{0}' ",
                                        sender.SingleRecord)
            Case Library.Enums.enKeyType.Parent
                sFilter = String.Format(" GUIDP_Progetto = '{0}' ",
                                        sender.SingleRecord)
            Case Library.Enums.enKeyType.ItemList
                ' The list cases reverse the usual LIKE test and check whether the row's GUID text
                ' occurs inside the key string. For example, the key "g1;g2" matches a row whose
                ' GUID is g1 because "g1;g2" LIKE '%g1%'.
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ",
                                        sender.MultipleRecords)
            Case Library.Enums.enKeyType.ParentList
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_Progetto,'System.String') + '%' ",
                                        sender.MultipleRecords)
            ' An unknown key type gives an empty filter, which selects every row in the requested
            ' state.
            Case Else
                sFilter = String.Empty
        End Select

        ' DataViewRowState.None means no state was requested, so Select uses its default of
        ' current rows. Otherwise the given state is applied with no sort order.
        If e.State = DataViewRowState.None Then

            e.Rows = CType(e.Table.Select(sFilter),
                           cemfuDataSet.MacchinaRow())

        Else

            e.Rows = CType(e.Table.Select(sFilter,
                                          String.Empty,
                                          e.State),
                           cemfuDataSet.MacchinaRow())

        End If

    End Sub

#End Region

#Region " Schema Processo "

    ''' <summary>
    ''' Fills the caller's dictionary with one schema per machine, keyed by the machine GUID. A new
    ''' schema replaces an existing entry; when no schema loads, the old entry stays. The result is
    ''' True whenever the array is non-empty, even if nothing loaded.
    ''' </summary>
    Public Overloads Function LoadTipoSchemaProcesso(ByVal dsCEM As cemfuDataSet,
                                                     ByVal command As Library.DataObjectCommand,
                                                     ByVal rowsMacchina() As cemfuDataSet.MacchinaRow,
                                                     ByRef dicTipoSchemaProcessi As Dictionary(Of Guid, DataSet)) As Boolean

        Dim bLoaded As Boolean = False

        If rowsMacchina IsNot Nothing AndAlso
            rowsMacchina.Length > 0 Then

            For Each rowMacchina As cemfuDataSet.MacchinaRow In rowsMacchina

                Dim dsTipoSchemaProcesso As DataSet = LoadTipoSchemaProcesso(dsCEM, command, rowMacchina)

                If dsTipoSchemaProcesso IsNot Nothing Then

                    Dim GUIDMacchina As Guid = rowMacchina.GUID

                    If dicTipoSchemaProcessi.ContainsKey(GUIDMacchina) Then

                        dicTipoSchemaProcessi.Remove(rowMacchina.GUID)

                    End If

                    dicTipoSchemaProcessi.Add(GUIDMacchina, dsTipoSchemaProcesso)

                End If

            Next

            bLoaded = True

        End If

        Return bLoaded

    End Function
    ''' <summary>
    ''' Returns the process schema for one machine. It first tries the XML stored in SchemaFT, and
    ''' when that is missing or unreadable it falls back to LoadTipoSchemaProcessoDefault. A null
    ''' row yields Nothing.
    ''' </summary>
    Public Overloads Function LoadTipoSchemaProcesso(ByVal dsCEM As cemfuDataSet,
                                                     ByVal command As Library.DataObjectCommand,
                                                     ByVal rowMacchina As cemfuDataSet.MacchinaRow) As DataSet

        Dim dsTipoSchemaProcesso As DataSet = Nothing

        If rowMacchina IsNot Nothing Then

            '
            ' Prima ricava lo schema contenutizzato
            '
            If Not rowMacchina.IsSchemaFTNull Then

                ' Leading and trailing whitespace is trimmed, so a SchemaFT made only of spaces
                ' counts as empty and leads to the default schema.
                Dim sSchema As String = rowMacchina.SchemaFT.Trim

                If Not String.IsNullOrEmpty(sSchema) Then

                    Try

                        dsTipoSchemaProcesso = New DataSet

                        Using RS As New IO.StringReader(sSchema)

                            ' XmlReadMode.Auto reads the inline schema that SaveTipoSchemaProcesso
                            ' writes together with the data.
                            dsTipoSchemaProcesso.ReadXml(RS,
                                                         XmlReadMode.Auto)

                        End Using

                    Catch ex As Exception

                        ' Nothing viene elaborato dal metodo chiamante.
                        '
                        dsTipoSchemaProcesso = Nothing

                        BaseApp.Current.GlobalLogger.Append(ex)

                    End Try

                End If

            End If

            '
            ' Se lo schema dello schema processo non è fissato, tenta di ottenerlo
            ' dal tipo schema processo salvato in database.
            '
            If dsTipoSchemaProcesso Is Nothing Then

                ' The default is used only when no stored schema could be read. In that case the
                ' question 700 check below is skipped.
                dsTipoSchemaProcesso = LoadTipoSchemaProcessoDefault(dsCEM, command, rowMacchina)

            Else

                '
                ' La domanda 700 deve essere sempre presente e senza tick
                ' in modo da essere sempre una domanda di follow up.
                '

                Try

                    ' The check applies only to machines without a GUID_SchemaVR that do have a
                    ' directive set.
                    If rowMacchina.IsGUID_SchemaVRNull AndAlso
                        Not rowMacchina.IsGUIDDirettivaNull Then

                        Dim GUIDDirettiva As Guid = rowMacchina.GUIDDirettiva
                        ' An empty application localisation counts as "it". The directive key is
                        ' then chosen to match the language, "2006/42/CE" for it and "2006/42/EC"
                        ' for en.
                        Dim Localisation As String = If(String.IsNullOrEmpty(BaseApp.Localisation),
                                                        "it",
                                                        BaseApp.Localisation.ToLowerInvariant)

                        If dsTipoSchemaProcesso.Tables.Contains("MacchinaDomanda02") AndAlso
                            ((Localisation = "it" And
                            GUIDDirettiva = BaseApp.Current.GlobalGUID("2006/42/CE")) Or
                            (Localisation = "en" And
                            GUIDDirettiva = BaseApp.Current.GlobalGUID("2006/42/EC"))) Then

                            Dim tblDomande As DataTable = dsTipoSchemaProcesso.Tables("MacchinaDomanda02")
                            ' Rows.Find needs a primary key on the table. Without one it throws,
                            ' and the surrounding Catch only logs the error.
                            Dim rowD700 As DataRow = tblDomande.Rows.Find(700)

                            If rowD700 Is Nothing Then

                                ' The missing row is copied from the same table in the locale
                                ' dataset. If the locale also lacks ID 700, the schema is returned
                                ' unchanged.
                                Dim rowLocale As DataRow = BaseApp.Current.LocaleDataSet.Tables("MacchinaDomanda02").Rows.Find(700)

                                If rowLocale IsNot Nothing Then

                                    ' Crea la domanda, copiando i valori di default,
                                    ' ma ponendo "Check" a 0.
                                    '
                                    rowD700 = tblDomande.NewRow
                                    rowD700("ID") = rowLocale("ID")
                                    ' Only the columns listed here are copied, and Check is forced
                                    ' to 0 whatever the locale row holds.
                                    rowD700("Check") = 0
                                    rowD700("CI") = rowLocale("CI")
                                    rowD700("DS") = rowLocale("DS")
                                    rowD700("flVisible") = rowLocale("flVisible")
                                    rowD700("Tipo") = rowLocale("Tipo")
                                    tblDomande.Rows.Add(rowD700)

                                End If

                            End If

                        End If

                    End If

                Catch ex As Exception

                    BaseApp.Current.GlobalLogger.Append(ex)

                End Try

            End If

        End If

        Return dsTipoSchemaProcesso

    End Function

    ''' <summary>
    ''' Carica da db lo schema processo associato alla macchina.
    ''' </summary>
    ''' <param name="dsCEM">Dataset.</param>
    ''' <param name="command">Comando originante.</param>
    ''' <param name="rowMacchina">Macchina del ft obsoleto su db.</param>
    ''' <returns>Dataset dello schema processo.</returns>
    ''' <remarks></remarks>
    Public Function LoadTipoSchemaProcessoDefault(ByVal dsCEM As cemfuDataSet,
                                                  ByVal command As Library.DataObjectCommand,
                                                  ByVal rowMacchina As cemfuDataSet.MacchinaRow) As DataSet

        ' Builds a schema when a machine has no stored SchemaFT. It returns Nothing only for a
        ' null row, or when no locale table fits the directive found.
        Dim dsTipoSchemaProcesso As DataSet = Nothing

        If rowMacchina IsNot Nothing Then

            ' With no GUID_SchemaVR, a whole question table from the locale dataset is copied.
            If rowMacchina.IsGUID_SchemaVRNull Then

                '
                ' Carica schema processo default da BaseApp.Current.LocaleDataSet.
                '
                Dim GUIDDirettiva As Guid = If(rowMacchina.IsGUIDDirettivaNull,
                                               BaseApp.Current.GlobalGUID("Direttiva"),
                                               rowMacchina.GUIDDirettiva)

                ' An empty directive GUID, or the key "98/37/CE", selects MacchinaDomanda01; any
                ' other directive selects MacchinaDomanda02. Both operands of Or are evaluated.
                Dim sTableName As String = If(GUIDDirettiva = Guid.Empty Or
                                              GUIDDirettiva = BaseApp.Current.GlobalGUID("98/37/CE"),
                                              "MacchinaDomanda01",
                                              "MacchinaDomanda02")

                Dim tblDomanda As DataTable = BaseApp.Current.LocaleDataSet.Tables(sTableName)

                dsTipoSchemaProcesso = New DataSet
                ' Copy creates an independent table, so edits to the returned schema never reach
                ' the shared locale dataset.
                dsTipoSchemaProcesso.Tables.Add(tblDomanda.Copy)

            Else

                '
                ' Ricopia il TipoSchemaProcesso db (non la versione locale).
                '
                Dim rowReportVR As cemfuDataSet.docFTVRRow = dsCEM.docFTVR.FindByGUID(rowMacchina.GUID_SchemaVR)
                ' TipoSchema stays empty unless the linked technical file has a Tipo. An empty
                ' value later filters the locale rows with " TipoSchema = '' ".
                Dim TipoSchema As String = String.Empty

                ' docFTVR is only looked up here and never loaded, so its rows must already be in
                ' dsCEM. Otherwise rowReportVR is Nothing and the locale fallback is used.
                If rowReportVR IsNot Nothing Then

                    ' Nota: il dataset docFTVR serve espressamente per caricare
                    ' lo schema del report e il GUID_Norma associato.
                    ' Non ne devono comparire altri dati.
                    ' Inoltre valgono le stesse regole degli schemi processo vr.
                    '
                    Dim rowFT As cemfuDataSet.FascicoloTecnicoRow = rowReportVR.FascicoloTecnicoRow

                    TipoSchema = If(rowFT IsNot Nothing AndAlso Not rowFT.IsTipoNull,
                                    rowFT.Tipo,
                                    String.Empty)

                    If Not rowReportVR.IsGruppoTematicoNull Then

                        Dim sSchema As String = rowReportVR.GruppoTematico.Trim

                        If Not String.IsNullOrEmpty(sSchema) Then

                            Try

                                dsTipoSchemaProcesso = New DataSet

                                Using RS As New IO.StringReader(sSchema)

                                    dsTipoSchemaProcesso.ReadXml(RS,
                                                                 XmlReadMode.Auto)

                                End Using

                            Catch ex As Exception

                                ' A parse failure is logged and falls through to the locale
                                ' fallback below.
                                dsTipoSchemaProcesso = Nothing

                                BaseApp.Current.GlobalLogger.Append(ex)

                            End Try

                        End If

                    End If

                End If

                If dsTipoSchemaProcesso Is Nothing Then

                    ' Ripiega sullo schema processo di default ricavato da BaseApp.Current.LocaleDataSet.
                    '
                    Dim sTSPLocaleDataSet As String = String.Empty
                    ' The report's GUID_Norma decides which locale table to use. When there is no
                    ' report row or no norm, the global "Direttiva" GUID is used instead.
                    Dim GUIDDirettiva As Guid = If(rowReportVR Is Nothing OrElse rowReportVR.IsGUID_NormaNull, BaseApp.Current.GlobalGUID("Direttiva"),
                                                                                 rowReportVR.GUID_Norma)

                    If GUIDDirettiva = BaseApp.Current.GlobalGUID("2006/42/CE") Or
                    GUIDDirettiva = BaseApp.Current.GlobalGUID("2006/42/EC") Then

                        sTSPLocaleDataSet = "TipoSchemaProcesso"

                    ElseIf GUIDDirettiva = BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230") Or
                           GUIDDirettiva = BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230") Then

                        sTSPLocaleDataSet = "TipoSchemaProcessoRegMac2023"

                    End If

                    ' A directive that matches neither pair, or a locale table that is absent,
                    ' leaves the result Nothing.
                    If Not String.IsNullOrEmpty(sTSPLocaleDataSet) AndAlso
                      BaseApp.Current.LocaleDataSet.Tables.Contains(sTSPLocaleDataSet) Then

                        Dim tblSchemaProcesso As DataTable = BaseApp.Current.LocaleDataSet.Tables(sTSPLocaleDataSet)
                        ' Clone copies the structure only. The matching rows are added one by one,
                        ' sorted by ID, so a TipoSchema with no match still returns an empty
                        ' table.
                        Dim tblClone As DataTable = tblSchemaProcesso.Clone
                        Dim sFilter As String = String.Format(" TipoSchema = '{0}' ", TipoSchema)
                        Dim selRows() As DataRow = tblSchemaProcesso.Select(sFilter, " ID ASC")

                        If selRows IsNot Nothing AndAlso selRows.Length > 0 Then

                            For Each rowTSP As DataRow In selRows

                                ' Adding the ItemArray creates new rows, so the locale table
                                ' itself is never changed.
                                tblClone.Rows.Add(rowTSP.ItemArray)

                            Next

                        End If

                        dsTipoSchemaProcesso = New DataSet
                        dsTipoSchemaProcesso.Tables.Add(tblClone)

                    End If

                End If

            End If

        End If

        Return dsTipoSchemaProcesso


    End Function


    ''' <summary>
    ''' Salva su db il tipo schema processo associato alla macchina.
    ''' </summary>
    ''' <param name="dsCEM">Dataset.</param>
    ''' <param name="rowsMacchina">Macchina il cui report è stato cambiato.</param>
    ''' <param name="dicTipoSchemaProcessi">Schemi processo dei report.</param>
    ''' <returns>True se il processo è giunto al termine.</returns>
    ''' <remarks></remarks>
    Public Overloads Function SaveTipoSchemaProcesso(ByVal dsCEM As cemfuDataSet,
                                                     ByVal command As Library.DataObjectCommand,
                                                     ByVal rowsMacchina() As cemfuDataSet.MacchinaRow,
                                                     ByVal dicTipoSchemaProcessi As Dictionary(Of Guid, DataSet)) As Boolean

        ' Writes each machine's schema found in the dictionary into its SchemaFT column. Machines
        ' without an entry are skipped, and the per-row results are ignored. True means only that
        ' both inputs were non-empty.
        Dim bSaved As Boolean = False

        If rowsMacchina IsNot Nothing AndAlso
            rowsMacchina.Length > 0 AndAlso
            dicTipoSchemaProcessi IsNot Nothing AndAlso
            dicTipoSchemaProcessi.Count > 0 Then

            For Each rowMacchina As cemfuDataSet.MacchinaRow In rowsMacchina

                Dim dsTSP As DataSet = Nothing

                If dicTipoSchemaProcessi.TryGetValue(rowMacchina.GUID, dsTSP) Then

                    SaveTipoSchemaProcesso(dsCEM, command, rowMacchina, dsTSP)

                End If

            Next

            bSaved = True

        End If

        Return bSaved

    End Function
    ''' <summary>
    ''' Serializes one schema into the machine's SchemaFT. A Nothing schema clears the column and
    ''' still returns True. A serialization failure also clears the column but returns False.
    ''' </summary>
    Public Overloads Function SaveTipoSchemaProcesso(ByVal dsCEM As cemfuDataSet,
                                                     ByVal command As Library.DataObjectCommand,
                                                     ByVal rowMacchina As cemfuDataSet.MacchinaRow,
                                                     ByVal dsTipoSchemaProcesso As DataSet) As Boolean

        Dim bRet As Boolean = True ' In base a dsTipoSchemaProcesso Nothing o meno non si riesce a distinguere TRUE si è riusciti a salvare oppure a cancellare FALSE non ci sono stati cambiamenti o c'è stato un errore

        If rowMacchina IsNot Nothing Then

            Dim sTipoSchemaProcesso As String = String.Empty

            If dsTipoSchemaProcesso IsNot Nothing Then

                Try

                    ' Prima di serializzare il dataset, esegue delle comprensioni.
                    Dim sTSPNames() As String = {"TipoSchemaProcesso",
                                                 "TipoSchemaProcessoRegMac2023"}

                    ' Only the tables with these two names are rewritten before serialization; any
                    ' other tables in the schema are written unchanged.
                    For Each sTSPName As String In sTSPNames

                        If dsTipoSchemaProcesso.Tables.Contains(sTSPName) Then

                            Dim tblDomande As DataTable = dsTipoSchemaProcesso.Tables(sTSPName)
                            ' Only rows whose Tipo starts with "PER" and whose Check is 0 or 1 are
                            ' selected. Rows with a null Check fail the filter, so the null guard
                            ' below never sees one.
                            Dim sFilter As String = " ( Tipo LIKE 'PER%' ) AND ( Check = 1 OR Check = 0 ) "
                            Dim selRows() As DataRow = tblDomande.Select(sFilter, " ID ASC, CI ASC ")

                            If selRows IsNot Nothing AndAlso selRows.Length > 0 Then

                                For Each selRow As DataRow In selRows

                                    Dim iCheck As Integer = CType(If(selRow.IsNull("Check"), 0, selRow("Check")), Integer)

                                    ' The two tests run in sequence but cannot chain, because -2
                                    ' fails the second test. Trace: Check 0 gives -2, and Check 1
                                    ' gives -1.
                                    If iCheck = 0 Then

                                        iCheck = -2

                                    End If

                                    If iCheck = 1 Then

                                        iCheck = -1

                                    End If

                                    selRow("Check") = iCheck
                                    ' AcceptChanges makes the new Check value the row's original
                                    ' value, so the serialized XML holds it as unchanged data
                                    ' rather than as a pending edit.
                                    selRow.AcceptChanges()

                                Next

                            End If

                        End If

                    Next

                    Using TR As New IO.StringWriter

                        ' Writing the schema inline lets the load path rebuild the tables, keys
                        ' included, through XmlReadMode.Auto.
                        dsTipoSchemaProcesso.WriteXml(TR, XmlWriteMode.WriteSchema)

                        TR.Flush()
                        TR.Close()

                        ' StringWriter keeps its buffer after Close, so ToString still returns the
                        ' full XML.
                        sTipoSchemaProcesso = TR.ToString

                    End Using

                Catch ex As Exception

                    ' Emptying the string here sends the failure path into SetSchemaFTNull below.
                    sTipoSchemaProcesso = String.Empty

                    bRet = False

                    BaseApp.Current.GlobalLogger.Append(ex)

                End Try

            End If

            If Not String.IsNullOrEmpty(sTipoSchemaProcesso) Then

                rowMacchina.SchemaFT = sTipoSchemaProcesso

            Else

                rowMacchina.SetSchemaFTNull()

            End If

        End If

        Return bRet

    End Function

#End Region

#Region " FillIndex "
    ''' <summary>
    ''' <para>
    ''' Riempie il dataset con gli oggetti utilizzati per la visualizzazione nel TreeView
    ''' dell'applicazione FRWApp.
    ''' </para>
    ''' <i>I parametri sono gli stessi utilizzati dalla funzione <see cref="Fill">Fill</see>.</i>
    ''' </summary>
    ''' <param name="ds">DataSet da riempire.</param>
    ''' <param name="command">Comando specificato.</param>
    ''' <returns>DataSet riempito.</returns>
    ''' <remarks></remarks>
    Public Function FillIndex(ByVal ds As DataSet,
                              ByVal command As Library.DataObjectCommand) As clIndexDataset

        ' The key value comes in one of three forms. A Guid is used directly. Text without ";" is
        ' parsed as one GUID, and New Guid throws on bad text. Text containing ";" is kept as a
        ' list; for example "g1;g2" stays a list while "g1" becomes Key.
        Dim sKeyValues As String = String.Empty
        Dim Key As Guid = Guid.Empty

        If command.KeyValue IsNot Nothing Then

            If TypeOf command.KeyValue Is Guid Then

                Key = CType(command.KeyValue, Guid)

            Else

                sKeyValues = command.KeyValue.ToString

                If Not String.IsNullOrEmpty(sKeyValues) AndAlso
                    Not sKeyValues.Contains(";") Then

                    Key = New Guid(sKeyValues)
                    sKeyValues = String.Empty

                End If

            End If

        End If

        ' An index supplied by the caller in ReturnValue is extended. Otherwise a new one is
        ' started.
        Dim Index As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)

        If Index Is Nothing Then

            Index = New clIndexDataset

        End If

        ' Esegue la stringa SQL di precaricamento degli oggetti MACCHINA richiesti.
        Dim sSQL As New StringBuilder("SELECT GUID, GUIDP_Progetto, flLinea")
        ' The FROM clause is always appended below. Only its WHERE condition changes with the
        ' branch chosen.
        Dim sFrom As StringBuilder = New StringBuilder(" FROM Macchina")
        Dim sOrderBy As String = String.Empty
        Dim sSplitValues As String = Nothing
        Dim bMake As Boolean = False

        ' Lists are passed through the @SplitValues parameter and split on the server by
        ' dbo.F_Split.
        If Not String.IsNullOrEmpty(sKeyValues) Then

            ' Caching dalla KeyValue
            sFrom.AppendFormat(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@SplitValues, '{0}') ) ",
                               ";")
            sSplitValues = sKeyValues
            bMake = True

        ElseIf Key = Guid.Empty Then

            ' With no key, the index's own state decides the query. A stored machine list selects
            ' their components (flLinea = 0), then come the last machine, a stored project list,
            ' and finally the last project, in that order of preference.
            Dim GUIDP_Progetto As Object = Index.Item("Progetto")
            Dim GUIDP_Macchina As Object = Index.Item("Macchina")
            Dim lastGUIDProject As Guid = Index.GetLastItemGUID("Progetto")
            Dim lastGUIDMacch As Guid = Index.GetLastItemGUID("Macchina")

            If Not String.IsNullOrEmpty(CStr(GUIDP_Macchina)) Then

                sFrom.AppendFormat(" WHERE flLinea = 0 AND GUIDP_Macchina IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@SplitValues, '{0}') ) ",
                                   ";")
                sSplitValues = CStr(GUIDP_Macchina)
                sOrderBy = " ORDER BY GUIDP_Progetto ASC, GUIDP_Macchina DESC, flLinea DESC "
                bMake = True

            ElseIf lastGUIDMacch <> Guid.Empty Then

                ' The single GUIDs in these branches come from Guid.ToString and are written
                ' straight into the SQL text.
                sFrom.AppendFormat(" WHERE flLinea = 0 AND GUIDP_Macchina = '{0}' ",
                                   lastGUIDMacch.ToString)
                sOrderBy = " ORDER BY GUIDP_Macchina DESC, flLinea DESC "
                bMake = True

            ElseIf Not String.IsNullOrEmpty(CStr(GUIDP_Progetto)) Then

                sFrom.AppendFormat(" WHERE GUIDP_Progetto IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@SplitValues, '{0}') ) ",
                                   ";")
                sSplitValues = CStr(GUIDP_Progetto)
                sOrderBy = " ORDER BY GUIDP_Progetto ASC, GUIDP_Macchina DESC, flLinea DESC "
                bMake = True

            Else

                sFrom.AppendFormat(" WHERE GUIDP_Progetto = '{0}' ",
                                   lastGUIDProject.ToString)
                sOrderBy = " ORDER BY GUIDP_Macchina DESC, flLinea DESC "
                bMake = True

            End If

        ElseIf Key <> Guid.Empty Then

            sFrom.AppendFormat(" WHERE GUID = '{0}' ",
                               Key.ToString)
            bMake = True

        End If

        If sFrom IsNot Nothing Then

            sSQL.Append(sFrom.ToString)

            If Not String.IsNullOrEmpty(sOrderBy) Then

                sSQL.Append(sOrderBy)

            End If

        End If

        ' -----------------
        ' Popola il dataset
        ' -----------------
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex",
                                                        String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("macchine")),
                                                        0)

        Dim strChildGUIDRows As StringBuilder = Nothing
        Dim strChildGUIDRows_2nd As StringBuilder = Nothing

        ' The query is run directly on a new connection instead of through the table adapters, and
        ' it reads only the three columns the index needs.
        Using SQLCon As New SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doMacchina.FillIndex").ConnectionString)

            SQLCon.Open()

            Dim bHasParentOnTree As Boolean = False

            ' legge i dati dal database
            Using cmdSQL As New SqlCommand(sSQL.ToString, SQLCon)

                If sSplitValues IsNot Nothing Then

                    cmdSQL.Parameters.AddWithValue("@SplitValues", sSplitValues)

                End If

                Dim rdrSQL As SqlDataReader = cmdSQL.ExecuteReader()

                While rdrSQL.Read()

                    Dim GUID As Guid = CType(rdrSQL("GUID"), Guid)
                    ' Each index row receives a fresh replacement GUID. AppendReplaceGUID records
                    ' it so that rows indexed later under this machine can be linked to it.
                    Dim GUIDP As Guid = Guid.NewGuid

                    Dim GUIDRel As Guid = CType(rdrSQL("GUIDP_Progetto"), Guid)

                    ' Visualizza direttamente la macchina figlia SE e SOLO SE il progetto non è considerato nell'indice;
                    ' infatti nel callback OnBindingChanged, si assume che se l'oggetto parent non viene visualizzato,
                    ' allora i child vengono gestito mediante un recupero dei child che caricano il progetto mancante 
                    ' (v. frmINDEXDataClass in Framework - Gabbia di collaudo).
                    If Not command.ChildTables.Contains("Progetto") Then

                        ' When projects are not part of the index, a single row with flLinea set
                        ' is enough to trigger the second-level component query below.
                        If Not BaseApp.IsNull(rdrSQL("flLinea")) Then

                            bHasParentOnTree = bHasParentOnTree OrElse CBool(rdrSQL("flLinea"))

                        End If

                    End If

                    ' The project GUID is mapped to the replacement GUID recorded for it by an
                    ' earlier index fill.
                    Dim replGUIDRel As Guid = Index.FindReplaceGUID(GUIDRel)

                    Index.AddIndexRow(GUID,
                                      GUIDRel,
                                      GUIDP,
                                      replGUIDRel,
                                      "GUIDP_Progetto",
                                      "Macchina")

                    Index.AppendReplaceGUID(GUID,
                                            GUIDP)

                    ' The machine GUIDs are gathered into a ";"-separated string, for example
                    ' "g1;g2", which becomes the key list for dependent tables.
                    If strChildGUIDRows Is Nothing Then

                        strChildGUIDRows = New StringBuilder(1024)

                    Else

                        strChildGUIDRows.Append(";")

                    End If

                    strChildGUIDRows.Append(GUID.ToString)

                End While

                ' The reader is closed before the second command runs on the same connection,
                ' which would otherwise still have an open reader.
                rdrSQL.Close()

            End Using

            ' c'è da caricare un secondo livello del treeview di macchine.
            If bHasParentOnTree And strChildGUIDRows IsNot Nothing Then

                ' This second level loads the components (flLinea = 0) of the machines read above.
                Dim sSQL3 As New StringBuilder(" SELECT GUID, GUIDP_Progetto, flLinea FROM Macchina ")

                sSQL3.AppendFormat(" WHERE flLinea = 0 AND GUIDP_Macchina IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ",
                                   strChildGUIDRows.ToString, ";")
                sSQL3.Append(" ORDER BY GUIDP_Progetto ASC, GUIDP_Macchina DESC, flLinea DESC ")

                Using cmdSQL3 As New SqlCommand(sSQL3.ToString, SQLCon)

                    Dim rdrSQL3 As SqlDataReader = cmdSQL3.ExecuteReader()

                    While rdrSQL3.Read()

                        Dim GUID As Guid = CType(rdrSQL3("GUID"), Guid)
                        Dim GUIDP As Guid = Guid.NewGuid

                        Dim GUIDRel As Guid = CType(rdrSQL3("GUIDP_Progetto"), Guid)
                        Dim replGUIDRel As Guid = Index.FindReplaceGUID(GUIDRel)

                        Index.AddIndexRow(GUID,
                                          GUIDRel,
                                          GUIDP,
                                          replGUIDRel,
                                          "GUIDP_Progetto",
                                          "Macchina")

                        Index.AppendReplaceGUID(GUID,
                                                GUIDP)

                        If strChildGUIDRows_2nd Is Nothing Then

                            strChildGUIDRows_2nd = New StringBuilder(1024)

                        Else

                            strChildGUIDRows_2nd.Append(";")

                        End If

                        strChildGUIDRows_2nd.Append(GUID.ToString)

                        ' Components are added to the main list as well, so the dependent tables
                        ' and the cache deletions below cover them too.
                        strChildGUIDRows.Append(";")
                        strChildGUIDRows.Append(GUID.ToString)

                    End While

                End Using

            End If

            SQLCon.Close()

        End Using

        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex",
                                                        String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("macchine")),
                                                        1)

        ' Progress is reported in two places: the global logger above and the command's own
        ' progress object here.
        command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("macchine")),
                                           1)

        ' esegue il riempimento delle dipendenze
        If strChildGUIDRows IsNot Nothing Then

            Dim mKeyValues As String = strChildGUIDRows.ToString

            ' The complete list, components included, is stored in the index under "Macchina". A
            ' later FillIndex call without a key reads it back to choose its query.
            Index.Item("Macchina") = mKeyValues

            ' ATTENZIONE A CHE NON SI VERIFICHI UNA RECURSIONE INFINITA
            ' ========================================================

            ' doFascicoloTecnico
            If command.ChildTables.Contains("FascicoloTecnico") Then

                ' Passing the same Index as ReturnValue makes the technical-file object add its
                ' rows to this index instead of starting a new one.
                Dim FascicoloTecnicoDataObject As Library.Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("FascicoloTecnico")

                If FascicoloTecnicoDataObject IsNot Nothing Then

                    Dim cFTCommand As Library.DataObjectCommand = command.GetCopy("FillIndex",
                                                                                  CType(command.Progress,
                                                                                        Library.DataObjectCommandProgress),
                                                                                  Nothing)
                    cFTCommand.ReturnValue = Index

                    FascicoloTecnicoDataObject.Execute(ds,
                                                       cFTCommand)

                End If

            End If

            ' relMacchinaNorma
            If command.ChildTables.Contains("relMacchinaNorma") Then

                ' cancella dal cluster di caching le relazioni macchine/norme.
                Index.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                        "relMacchinaNorma", "GUIDP_Macchina", mKeyValues, ";"),
                                          BaseApp.GetString("relazioni macchine/norme"))

                Dim relMacchinaNormaDataObject As Library.Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relMacchinaNorma")

                If relMacchinaNormaDataObject IsNot Nothing Then

                    Using relMacchinaNormaCommand As New Library.DataObjectCommand("FillForIndex",
                                                                                   mKeyValues,
                                                                                   New String() {"relMacchinaNorma"})

                        ' ClearBeforeFill is set to False so that the relations load into ds
                        ' without erasing rows already there. ParentList makes the machine list
                        ' act as the parent keys.
                        relMacchinaNormaCommand.LoadParameters(String.Empty).ClearBeforeFill = False
                        relMacchinaNormaCommand.KeyType = Library.Enums.enKeyType.ParentList


                        relMacchinaNormaDataObject.Fill(ds, relMacchinaNormaCommand)

                    End Using

                    BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex",
                                                                    String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("relazioni macchine/norme")),
                                                                    1)

                End If

            End If

            ' The queued deletions use the GUID lists collected above. The components are queued
            ' separately under their own label, and then the complete list is queued under
            ' "macchine".
            If bMake Then

                '
                ' Cancellare tutte le Macchine da caching
                '
                If strChildGUIDRows_2nd IsNot Nothing Then

                    Index.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                            "Macchina", "GUID", strChildGUIDRows_2nd.ToString, ";"),
                                              BaseApp.GetString("componenti"))
                End If

                Index.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                        "Macchina", "GUID", mKeyValues, ";"),
                                          BaseApp.GetString("macchine"))

                '
                ' Cancellare tutti i collegamenti Allegati/RTF da caching
                '
                Index.AppendDeleteCommand(2147483646,
                                          String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                        "relRTFAllegato", "GUIDP_RTFField", mKeyValues, ";"),
                                          String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("macchine")))

                '
                ' Cancellare tutte le Statistiche da caching
                '
                Index.AppendDeleteCommand(Integer.MaxValue,
                                          String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                        "Statistiche", "GUID", mKeyValues, ";"),
                                          String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("macchine")))

            End If

        End If

        Return Index

    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Builds a three-part command text. An UPDATE sets GUIDP_Macchina to null only if every
    ''' original column value still matches. A SELECT then re-reads the row. Last comes
    ''' sOriginalCommand with its GUIDP_Macchina comparison removed, because after the UPDATE that
    ''' column is null and no longer equals its original value.
    ''' </summary>
    Private Function priDeleteCommandText(ByVal sOriginalCommand As String) As String

        Dim sbCommand As New StringBuilder(1024)

        sbCommand.Append("UPDATE [Macchina] SET [GUIDP_Macchina] = null ")
        sbCommand.Append(" WHERE (([GUID] = @Original_GUID) AND ")
        sbCommand.Append(" ((@IsNull_GUIDP_Progetto = 1 AND [GUIDP_Progetto] IS NULL) OR ")
        sbCommand.Append(" ([GUIDP_Progetto] = @Original_GUIDP_Progetto)) AND ")
        sbCommand.Append(" ((@IsNull_CI = 1 AND [CI] IS NULL) OR ([CI] = @Original_CI)) AND ")
        sbCommand.Append(" ((@IsNull_Stato = 1 AND [Stato] IS NULL) OR ")
        sbCommand.Append(" ([Stato] = @Original_Stato)) AND ")
        sbCommand.Append(" ((@IsNull_Tipo = 1 AND [Tipo] IS NULL) OR ([Tipo] = @Original_Tipo)) AND ")
        sbCommand.Append(" ((@IsNull_Matricola = 1 AND [Matricola] IS NULL) OR ")
        sbCommand.Append(" ([Matricola] = @Original_Matricola)) AND ")
        sbCommand.Append(" ((@IsNull_Revisione = 1 AND [Revisione] IS NULL) OR ")
        sbCommand.Append(" ([Revisione] = @Original_Revisione)) AND ")
        sbCommand.Append(" ((@IsNull_Anno = 1 AND [Anno] IS NULL) OR ([Anno] = @Original_Anno)) AND ")
        sbCommand.Append(" ((@IsNull_dtRevisione = 1 AND ")
        sbCommand.Append(" [dtRevisione] IS NULL) OR ([dtRevisione] = @Original_dtRevisione)) AND ")
        sbCommand.Append(" ((@IsNull_DS = 1 AND [DS] IS NULL) OR ([DS] = @Original_DS)) AND ")
        sbCommand.Append(" ((@IsNull_Uso = 1 AND [Uso] IS NULL) OR ([Uso] = @Original_Uso)) AND ")
        sbCommand.Append(" ((@IsNull_DenoCommerciale = 1 AND [DenoCommerciale] IS NULL) OR ")
        sbCommand.Append(" ([DenoCommerciale] = @Original_DenoCommerciale)) AND ")
        sbCommand.Append(" ((@IsNull_flAllegatoIV = 1 AND [flAllegatoIV] IS NULL) OR ([flAllegatoIV] = @Original_flAllegatoIV)) AND ")
        sbCommand.Append(" ((@IsNull_flNormeA = 1 AND [flNormeA] IS NULL) OR ([flNormeA] = @Original_flNormeA)) AND ")
        sbCommand.Append(" ((@IsNull_GUIDAllegatoIV = 1 AND [GUIDAllegatoIV] IS NULL) OR ([GUIDAllegatoIV] = @Original_GUIDAllegatoIV)) AND ")
        sbCommand.Append(" ((@IsNull_flLinea = 1 AND [flLinea] IS NULL) OR ([flLinea] = @Original_flLinea)) AND ")
        sbCommand.Append(" ((@IsNull_GUIDP_Macchina = 1 AND [GUIDP_Macchina] IS NULL) OR ([GUIDP_Macchina] = @Original_GUIDP_Macchina)) AND ")
        sbCommand.Append(" ((@IsNull_Marchio = 1 AND [Marchio] IS NULL) OR ([Marchio] = @Original_Marchio)) AND ")
        sbCommand.Append(" ((@IsNull_GUIDDirettiva = 1 AND [GUIDDirettiva] IS NULL) OR ([GUIDDirettiva] = @Original_GUIDDirettiva)));")
        sbCommand.AppendLine()
        sbCommand.Append("SELECT GUID, GUIDP_Progetto, CI, Stato, ")
        sbCommand.Append(" Tipo, Matricola, Revisione, Anno, dtRevisione, ")
        sbCommand.Append(" DS, Uso, DenoCommerciale, flAllegatoIV, flNormeA, ")
        sbCommand.Append(" GUIDAllegatoIV, flLinea, GUIDP_Macchina, Marchio, ")
        sbCommand.Append(" GUIDDirettiva, SchemaFT FROM Macchina ")
        sbCommand.Append(" WHERE (GUID = @Original_GUID);")
        sbCommand.AppendLine()
        ' Replace starts at position 1, removes only the first occurrence and compares as text, so
        ' any later matches in sOriginalCommand are kept.
        sbCommand.AppendLine(Replace(sOriginalCommand,
                                     "((@IsNull_GUIDP_Macchina = 1 AND [GUIDP_Macchina] IS NULL) OR ([GUIDP_Macchina] = @Original_GUIDP_Macchina)) AND ",
                                     " ",
                                     1,
                                     1,
                                     CompareMethod.Text))

        Return sbCommand.ToString

    End Function

#End Region

End Class
