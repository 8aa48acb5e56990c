' Extends the data objects listed in the attributes so that, after a fill or an update, the RTF
' attachment rows in relRTFAllegato and the fraBLOB rows they point to are loaded or saved
' together with the parent rows. The framework obtains AfterFill and AfterUpdate through the
' delegate properties, which return Nothing when the command is missing or cancelled; no
' before-hooks and no AfterExecute are supplied. Both handlers build a semicolon-separated GUID
' list from the parent tables named in the command and use it to reach the relation rows. From
' those rows they derive a second list of GUID_fraBLOB values to reach the blob rows. Errors are
' logged rather than thrown, and AfterUpdate also stores them on the command.
Imports System.Text
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log
Imports System.Collections.Generic
Imports Jallavik.Macchine.Datasets


''' <summary>
''' Companion gestione allegati RTF
''' </summary>
<DataObjectCompanion("Jallavik.Macchine.DataObjects.doFascicoloTecnico"), _
DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVR"), _
DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRScheda"), _
DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRSchedaAR"), _
DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTVRSchedaARCampo"), _
DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTAS"), _
DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTASScheda"), _
DataObjectCompanion("Jallavik.Macchine.DataObjects.doDocFTASSchedaVR")> _
Public Class comAllegatiCompanion

    Implements IDataObjectCompanion


    ''' <summary>
    ''' Maschera filterTable adapter
    ''' </summary>
    Public Const MASK_FILTER_RELRTFALLEGATO As String = " '{0}' LIKE '%' + CONVERT(GUIDP_RTFField,'System.String') + '%' "

    ''' <summary>
    ''' Maschera filterTable adapter
    ''' </summary>
    Public Const MASK_FILTER_FRABLOB As String = " '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' "

    ''' <summary>
    ''' maschera di default per il log
    ''' </summary>
    Private Const MASK_LOG As String = "comAllegatiCompanion.{0,-13} - {1}"

    ''' <summary>
    ''' lista tabelle gestite 
    ''' </summary>
    Private lisSupportedTables As New System.Collections.Generic.List(Of String)(New String() {"docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo", "docFTAS", "docFTASScheda", "docFTASSchedaVR"})

    ''' <summary>
    ''' Returning Nothing here and in the other unused hooks tells the framework this companion has
    ''' no handler for that stage.
    ''' </summary>
    Public ReadOnly Property BeforeFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeFillDelegate
        Get
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property BeforeUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeUpdateDelegate
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BeforeExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.BeforeExecuteDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' A missing or cancelled command gets no handler, so nothing is loaded for it.
    ''' </summary>
    Public ReadOnly Property AfterFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterFillDelegate
        Get
            If command Is Nothing OrElse command.Canceled Then Return Nothing

            Return AddressOf AfterFill
        End Get
    End Property

    Public ReadOnly Property AfterUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterUpdateDelegate
        Get
            If command Is Nothing OrElse command.Canceled Then Return Nothing

            Return AddressOf AfterUpdate
        End Get
    End Property

    Public ReadOnly Property AfterExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs) Implements Interfaces.IDataObjectCompanion.AfterExecuteDelegate
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Names beginning with "before", in any case, get 3 and all others get 252; a null name throws
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property Order(sDelegateName As String) As Byte Implements Interfaces.IDataObjectCompanion.Order
        Get
            If sDelegateName.ToLowerInvariant().StartsWith("before") Then
                ''Gestiamo il BeforeUpdate
                Return 3
            Else
                Return 252
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads relRTFAllegato rows for the parent rows already in the dataset, then, if any were
    ''' loaded and fraBLOB is requested, the blob rows they reference. The outer Try keeps any
    ''' failure from reaching the caller.
    ''' </summary>
    Public Sub AfterFill(ByVal sender As Interfaces.IDataObject, ByVal e As Events.DataObjectEventArgs)

        Try
            ' Nothing happens unless the command asks for relRTFAllegato as a child table.
            If e.Command.ChildTables.Contains("relRTFAllegato") Then

                ' If the source is not a cemfuDataSet, ds is Nothing and the next call throws; the
                ' outer Catch logs it.
                Dim ds As cemfuDataSet = TryCast(e.Source, cemfuDataSet)
                Dim iTotaleRows As Integer = 0
                ' Example: two parent rows give "g1;g2" and iTotaleRows 2; an empty string means
                ' there are no parent rows, so nothing is loaded.
                Dim sFilter As String = proGetFilterTableAdapter(ds, e, iTotaleRows)
                If Not String.IsNullOrEmpty(sFilter) Then

                    ''Carichiamo i dati effettivi
                    Dim sm As String = "Loaded {0} relRTFAllegato record of {1} row(s)"
                    Dim iLoaded As Integer = 0
                    Using ta As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.relRTFAllegatoTableAdapter()

                        ' Without load parameters for the table, ClearBeforeFill False keeps rows
                        ' already in it; with them, both ClearBeforeFill and FillLoadOption come
                        ' from the command.
                        If e.Command.LoadParameters("relRTFAllegato") Is Nothing Then
                            ta.ClearBeforeFill = False
                        Else
                            ta.ClearBeforeFill = e.Command.LoadParameters("relRTFAllegato").ClearBeforeFill
                            ta.GetAdapter().FillLoadOption = e.Command.LoadParameters("relRTFAllegato").FillLoadOption
                        End If

                        ' The ";" passed here matches the separator used to join the GUID list.
                        iLoaded = ta.FillByParent1List(ds.relRTFAllegato, sFilter, ";")

                        Me.proLog("AfterFill", sender, String.Format(sm, iLoaded, iTotaleRows))
                    End Using

                    ' The blob step is skipped when no relation rows were loaded by this call.
                    If iLoaded > 0 Then
                        ''Non chiamo relBLOBImage ma preferisco andare sulla GUID di fraBLOB
                        If e.Command.ChildTables.Contains("fraBLOB") Then
                            ' A separate Try logs a blob failure on its own while the relation
                            ' rows already loaded stay in the dataset.
                            Try

                                ' The mask puts the GUID list in as a string literal and keeps
                                ' rows whose GUIDP_RTFField, as text, occurs in it; list "g1;g2"
                                ' selects rows with GUIDP_RTFField g1 or g2, including rows that
                                ' were in the table before this fill.
                                Dim sFilterRelRTFAllegato As String = String.Format(MASK_FILTER_RELRTFALLEGATO, sFilter)
                                Dim rows As cemfuDataSet.relRTFAllegatoRow() = DirectCast(ds.relRTFAllegato.Select(sFilterRelRTFAllegato), cemfuDataSet.relRTFAllegatoRow())

                                ' Replaces both the filter and iTotaleRows with the GUID_fraBLOB
                                ' values of those rows whose blob is not yet present and
                                ' Unchanged.
                                sFilter = proGetFilterTableAdapter(rows, e, iTotaleRows)

                                If Not String.IsNullOrEmpty(sFilter) Then

                                    iLoaded = 0
                                    sm = "Loaded {0} fraBLOB record of {1} row(s)"

                                    Using ta As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.fraBLOBTableAdapter()

                                        If e.Command.LoadParameters("fraBLOB") Is Nothing Then
                                            ta.ClearBeforeFill = False
                                        Else
                                            ta.ClearBeforeFill = e.Command.LoadParameters("fraBLOB").ClearBeforeFill
                                            ta.GetAdapter().FillLoadOption = e.Command.LoadParameters("fraBLOB").FillLoadOption
                                        End If

                                        iLoaded = ta.FillByItemList(ds.fraBLOB, sFilter, ";")

                                        Me.proLog("AfterFill", sender, String.Format(sm, iLoaded, iTotaleRows))
                                    End Using

                                End If
                            Catch ex As Exception
                                ''Ingoriamo l'errore 
                                App.BaseApp.Current.GlobalLogger.Append(ex)
                            End Try
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ''Ingoriamo l'errore 
            App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Saves relation and blob rows in a fixed order: new blobs, then new relation rows, then
    ''' modified blobs, modified relation rows, deleted relation rows and deleted blobs. New blobs
    ''' are written before the rows that reference them through GUID_fraBLOB, and deleted ones
    ''' after. sb collects counts that are logged in Finally.
    ''' </summary>
    Public Sub AfterUpdate(ByVal sender As Interfaces.IDataObject, ByVal e As Events.DataObjectEventArgs)
        Dim iUpdated As Integer = 0
        Dim sb As New StringBuilder("{")

        Try
            If e.Command.ChildTables.Contains("relRTFAllegato") Then

                Using taFrabLOB As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.fraBLOBTableAdapter()

                    Using ta As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.relRTFAllegatoTableAdapter()
                        Dim ds As cemfuDataSet = TryCast(e.Source, cemfuDataSet)


                        ''Adesso Indago sulle GUID set delle foreign key relRTFAllegato.GUID_fraBLOB
                        Dim iTotaleRows As Integer = 0
                        ' Same parent GUID list as in AfterFill; here it limits the Added relation
                        ' rows to those of the parents being saved.
                        Dim sFilter As String = proGetFilterTableAdapter(ds, e, iTotaleRows)
                        If Not String.IsNullOrEmpty(sFilter) Then
                            ''Recuperiamo le sole GUID_fraBLOB
                            Dim sFilterAllegato As String = String.Format(MASK_FILTER_RELRTFALLEGATO, sFilter)
                            Dim rows As cemfuDataSet.relRTFAllegatoRow() = DirectCast(ds.relRTFAllegato.Select(sFilterAllegato, String.Empty, DataViewRowState.Added), cemfuDataSet.relRTFAllegatoRow())

                            If rows IsNot Nothing AndAlso rows.Length > 0 Then

                                ''se caricamento di relRTFAllegato e ho filterTable adapter carico le relative BLOB
                                If e.Command.ChildTables.Contains("fraBLOB") Then
                                    ' A blob added together with its relation row has state Added,
                                    ' not Unchanged, so its GUID is included.
                                    sFilter = proGetFilterTableAdapter(rows, e, iTotaleRows)
                                    If Not String.IsNullOrEmpty(sFilter) Then

                                        ''Come prima cosa carichiamo le entità BLOB
                                        sFilterAllegato = String.Format(MASK_FILTER_FRABLOB, sFilter)

                                        ' Only Added blob rows whose GUID is in the list are
                                        ' inserted here; modified and deleted blobs are handled
                                        ' further down.
                                        Dim rowsBLOB As cemfuDataSet.fraBLOBRow() = DirectCast(ds.fraBLOB.Select(sFilterAllegato, String.Empty, DataViewRowState.Added), cemfuDataSet.fraBLOBRow())

                                        If rowsBLOB IsNot Nothing AndAlso rowsBLOB.Length > 0 Then
                                            sb.AppendFormat("TOTAL.{0}={1};", "fraBLOB", rowsBLOB.Length)
                                            iUpdated = taFrabLOB.Update(rowsBLOB)
                                            sb.AppendFormat("UPDATE.{0}={1};", "fraBLOB", iUpdated)
                                        End If
                                    End If
                                End If
                                ' The relation rows are saved after their blobs so each
                                ' GUID_fraBLOB refers to a row already written.
                                sb.AppendFormat("TOTAL.{0}={1};", "relRTFAllegato", rows.Length)
                                iUpdated = ta.Update(rows)
                                sb.AppendFormat("UPDATE.{0}={1};", "relRTFAllegato", iUpdated)
                            End If
                        End If

                        If e.Command.ChildTables.Contains("fraBLOB") Then
                            ' All modified blob rows in the dataset are saved, not only those tied
                            ' to the parents in this command.
                            Dim rows As cemfuDataSet.fraBLOBRow() = DirectCast(ds.fraBLOB.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent), cemfuDataSet.fraBLOBRow())
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                                sb.AppendFormat("TOTAL.{0}={1};", "fraBLOB", rows.Length)
                                iUpdated = taFrabLOB.Update(rows)
                                sb.AppendFormat("UPDATE.{0}={1};", "fraBLOB", iUpdated)
                            End If
                        End If

                        ' All modified relation rows are saved regardless of parent; Nothing as
                        ' filter and sort selects on row state alone.
                        Dim sRowRelRTFAllegatoModified = DirectCast(ds.relRTFAllegato.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent), cemfuDataSet.relRTFAllegatoRow())
                        If sRowRelRTFAllegatoModified IsNot Nothing AndAlso sRowRelRTFAllegatoModified.Length > 0 Then
                            sb.AppendFormat("TOTAL.{0}={1};", "relRTFAllegato", sRowRelRTFAllegatoModified.Length)
                            iUpdated = ta.Update(sRowRelRTFAllegatoModified)
                            sb.AppendFormat("UPDATE.{0}={1};", "relRTFAllegato", iUpdated)
                        End If

                        ' Update on Deleted rows sends the deletes; relation rows go first so no
                        ' relation row still points to a blob when it is removed below.
                        Dim sRowRelRTFAllegatoDelete = DirectCast(ds.relRTFAllegato.Select(Nothing, Nothing, DataViewRowState.Deleted), cemfuDataSet.relRTFAllegatoRow())
                        If sRowRelRTFAllegatoDelete IsNot Nothing AndAlso sRowRelRTFAllegatoDelete.Length > 0 Then
                            sb.AppendFormat("TOTAL.{0}={1};", "relRTFAllegato", sRowRelRTFAllegatoDelete.Length)
                            iUpdated = ta.Update(sRowRelRTFAllegatoDelete)
                            sb.AppendFormat("DELETE.{0}={1};", "relRTFAllegato", iUpdated)
                        End If

                        If e.Command.ChildTables.Contains("fraBLOB") Then
                            Dim rows As cemfuDataSet.fraBLOBRow() = DirectCast(ds.fraBLOB.Select(Nothing, Nothing, DataViewRowState.Deleted), cemfuDataSet.fraBLOBRow())
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                                sb.AppendFormat("TOTAL.{0}={1};", "fraBLOB", rows.Length)
                                iUpdated = taFrabLOB.Update(rows)
                                sb.AppendFormat("DELETE.{0}={1};", "fraBLOB", iUpdated)
                            End If
                        End If

                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The error is logged and stored on the command, so the caller is told. Any steps
            ' not yet run are skipped.
            App.BaseApp.Current.GlobalLogger.Append(ex)
            sb.Append("!")
            sb.Append(ex.Message)
            e.Command.LastException = ex
        Finally
            ' Example of the logged text:
            ' "{TOTAL.fraBLOB=1;UPDATE.fraBLOB=1;TOTAL.relRTFAllegato=1;UPDATE.relRTFAllegato=1;}",
            ' with "!" and the message before the brace after an error.
            sb.Append("}")
            Me.proLog("AfterUpdate", sender, sb.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' (sOverride) Da implementare nella classe ereditata con tutta la modalità di comunicazione verso l'utente finale prescelta
    ''' (data base log, file log, rotating file log, ...)
    ''' </summary>
    Protected Overridable Function proLog(ByVal sMethod As String, ByVal obj As IDataObject, ByVal sText As String) As Boolean
        Dim bRet As Boolean = False
        Try
            ' Writes only when the global logger's minimal severity is at or below debug;
            ' otherwise it returns False without logging.
            If (Framework.App.BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug) Then
                ' MASK_LOG pads the method name to 13 characters on the left, so "AfterFill" is
                ' followed by four spaces before " - ".
                bRet = Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine(obj.GetType().Name, enGlobalLoggerSeverity.DBGDebug, MASK_LOG, sMethod, sText)
            End If
        Catch ex As Exception
            ' A logging failure, including a null obj, never reaches the caller; it is reported
            ' only as False.
            bRet = False
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Recupera la lista delle GUID coinvolte nelle tabelle gestite 
    ''' </summary>
    Protected Overridable Function proGetFilterTableAdapter(ByRef dsCEM As cemfuDataSet, ByVal e As Events.DataObjectEventArgs, ByRef iRowCount As Integer) As String
        Dim sb As System.Text.StringBuilder = Nothing
        ' The count is reset so the caller always gets the total for this call only.
        iRowCount = 0
        ''Scorro la lista delle tabelle presenti in ChildTables di comand E ritorno la lista delle relative GUID
        For Each sTableName As String In e.Command.ChildTables
            ' "Statistiche" is skipped, and a table must both exist in the dataset and be in the
            ' supported list.
            If sTableName <> "Statistiche" AndAlso dsCEM.Tables.Contains(sTableName) AndAlso lisSupportedTables.Contains(sTableName) Then
                Dim dt As DataTable = dsCEM.Tables(sTableName)
                If dt.Rows.Count > 0 AndAlso dt.Columns.Contains("GUID") Then
                    ' Every row adds its GUID and increments the count, so three rows across two
                    ' tables give "g1;g2;g3" and iRowCount 3.
                    For Each row As DataRow In dt.Rows

                        Dim gValue As Guid = CType(row("GUID"), Guid)

                        iRowCount += 1

                        If sb Is Nothing Then
                            sb = New System.Text.StringBuilder(gValue.ToString())
                        Else
                            sb.Append(";")
                            sb.Append(gValue.ToString())
                        End If
                    Next
                End If

            End If
        Next

        If sb IsNot Nothing Then
            Return sb.ToString()
        End If
        ' An empty string with count 0 tells callers there is nothing to load or save.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Recupera la lista delle GUID_fraBLOB coinvolte nelle tabelle gestite 
    ''' </summary>
    Protected Overridable Function proGetFilterTableAdapter(ByRef rowsRels As cemfuDataSet.relRTFAllegatoRow(), ByVal e As Events.DataObjectEventArgs, ByRef iRowCount As Integer) As String
        Dim sb As System.Text.StringBuilder = Nothing
        iRowCount = 0

        If rowsRels IsNot Nothing AndAlso rowsRels.Length > 0 Then

            For Each rowRel As cemfuDataSet.relRTFAllegatoRow In rowsRels
                ' fraBLOBRow follows the dataset relation from GUID_fraBLOB, so it is Nothing when
                ' the blob row is not in the dataset.
                Dim rowBlob As cemfuDataSet.fraBLOBRow = rowRel.fraBLOBRow
                ''Nel caso l'event setter non sia ancora stato lanciato possiamo avere row==null
                If rowBlob Is Nothing OrElse rowBlob.RowState <> DataRowState.Unchanged Then
                    Dim gValue As Guid = rowRel.GUID_fraBLOB

                    iRowCount += 1

                    If sb Is Nothing Then
                        sb = New System.Text.StringBuilder(gValue.ToString())
                    Else
                        sb.Append(";")
                        sb.Append(gValue.ToString())
                    End If
                End If
            Next
        End If

        If sb IsNot Nothing Then
            Return sb.ToString()
        End If
        Return String.Empty
    End Function

End Class
