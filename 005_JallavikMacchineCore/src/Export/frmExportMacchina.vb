' Lets the user pick machines from a grid and export them, with their related tables, into one
' file, either through a data export command (compressed for filter index 1, plain for 2) or
' through an ePUB command (index 3). Loading fills ConsumerDataSource through a "GetMacchine"
' command and binds its MacchinaProgettoView table to grdPreview. Checking a row records its GUID
' in SelectedKeys and marks the row Modified, and priExport later copies just the rows in that
' state into a separate dataset. priGetCommand builds the command from SelectedFilterIndex,
' SelectedTables and ExportConfig, and priExport runs it once per selected key. In legacy mode the
' form subscribes to the global logger, which calls it back for the areas Export and CheckFile,
' and it runs the export itself; otherwise the choices are exposed through Parameters.
Imports System.ComponentModel
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.Users

Namespace Export
    Public Class frmExportMacchina
        Implements IAppWinStyle, IFactoryConsumer, IGlobalLoggerExtendedListener, IGlobalLoggerDumper

#Region " Variabili Private "

        ''' <summary>
        ''' Created on the first read of Factory; Parameters tests this field rather than the
        ''' property, so reading Parameters never creates a factory.
        ''' </summary>
        Private cFactory As DataObjectFactory = Nothing

        ''' <summary>
        ''' Row filter expression; when it is non-empty, loading applies it to the grid's binding
        ''' source and pre-checks every matching row.
        ''' </summary>
        Private sFilter As String = String.Empty
        ''' <summary>
        ''' Mirrors the save dialog's filter index: 1 and 2 build the data export command
        ''' (compression only for 1), and 3 builds the ePUB command and forces every optional table
        ''' into SelectedTables.
        ''' </summary>
        Private iSelectedFilterIndex As Integer = 1
        ''' <summary>
        ''' GUIDs of checked machines in export order, kept in step with the grid check boxes and
        ''' with each row's Modified state; it stays Nothing until SelectedKeys is first read.
        ''' </summary>
        Private lisSelectedKeys As List(Of Guid) = Nothing 'E' una lista di chiavi
        ''' <summary>
        ''' Pairs copied into the command's ExportConfig; Nothing until the configuration dialog is
        ''' confirmed.
        ''' </summary>
        Private dicExportConfig As Dictionary(Of String, String) = Nothing

        ''' <summary>
        ''' Optional tables to include; it starts with all five, so by default SelectedTables holds
        ''' every optional entry, and the sub-options dialog replaces it.
        ''' </summary>
        Private lisSubTables As New List(Of String) From {"norPericolo", "norCartello", "Norma", "fraBLOB", "AziendaLogo"}

        ''' <summary>
        ''' Set in the constructor; only the values "ALL" and "EXP" make buExportConfig visible.
        ''' </summary>
        Private sSystemConfigValue As String = String.Empty


        ''' <summary>
        ''' Localized format string with one {0} placeholder for the percentage, filled in by the
        ''' progress handler.
        ''' </summary>
        Private sStatus As String = String.Empty

        ''' <summary>
        ''' Built once by FormSubOptions and reused on every click of buSubExpChoose.
        ''' </summary>
        Private frmSubOptions As frmSubExpImp = Nothing

#End Region

#Region " IGlobalLoggerExtendedListener "

        ''' <summary>
        ''' Assigned only in legacy mode; a non-Nothing value is what tells FormClosed that the form
        ''' subscribed to the global logger and must unsubscribe.
        ''' </summary>
        Private deleLogClearedDelegate As EventHandler(Of Jallavik.Framework.EventArgs(Of String)) = Nothing
        Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing

        ''' <summary>
        ''' Single dataset shared by the grid binding, priCheckAll and priExport, which all work on
        ''' its MacchinaProgettoView rows.
        ''' </summary>
        Private dsConsumerDataSource As Datasets.cemfuDataSet = Nothing
#End Region

#Region " Proprieta "

        Private sDumpContent As String = String.Empty

#End Region

#Region " Eventi Private "

        ''' <summary>
        ''' Reports an exception from the command or from its Progress object as event 2602 with the
        ''' target file name, then sets the command to Aborted; priExport reads that state back in
        ''' its Finally as the result of the run.
        ''' </summary>
        Private Sub command_ExceptionThrown(ByVal sender As DataObjectCommand, e As Global.Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs)
            Dim cellCommand As ICommandImporter = CType(sender, ICommandExporter) '=> anche per ICommandExporter

            BaseApp.Current.EventMan.Generate(2602, e.Exception, cellCommand.FileName)
            BaseApp.Current.EventMan.Display()

            cellCommand.OperationState = enImpExpOperationState.Aborted

        End Sub

        ''' <summary>
        ''' Turns each OperationState into a log line. The areas used, Export and CheckFile, are the
        ''' two that TargetArea declares, and the logger-event handler uses them to pick which label
        ''' to update.
        ''' </summary>
        Private Sub command_OperationStateChanged(ByVal sender As Object, e As EventArgs)
            ' DoEvents before and after lets pending window messages, such as a buCancel click or
            ' a repaint, be handled while the command is running.
            Application.DoEvents()

            Dim cellCommand As ICommandImporter = CType(sender, ICommandExporter) '=> anche per ICommandExporter
            Select Case cellCommand.OperationState
                Case enImpExpOperationState.Aborted
                    BaseApp.Current.GlobalLogger.AppendLine("Export", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Operazione di esportazione annullata."))
                    ' The message box appears only when Generate returns True for event 2604.
                    If BaseApp.Current.EventMan.Generate(2604) Then
                        BaseApp.Current.EventMan.Display()
                    End If

                Case enImpExpOperationState.CheckFile
                    BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("Controllo validità del file {0}...", cellCommand.FileName))

                Case enImpExpOperationState.Completed 'Scrittura file effettuata con successo
                    BaseApp.Current.GlobalLogger.AppendLine("Export", enGlobalLoggerSeverity.Info, BaseApp.GetString("Esportazione effettuata con successo."))

                Case enImpExpOperationState.ProcessingData
                    BaseApp.Current.GlobalLogger.AppendLine("Export", enGlobalLoggerSeverity.Info, BaseApp.GetString("Esportazione elementi in corso..."))

                Case enImpExpOperationState.ProcessingFile
                    BaseApp.Current.GlobalLogger.AppendLine("Export", enGlobalLoggerSeverity.Info, BaseApp.GetString("Salvataggio del file..."))

                ' SubNew puts the progress text, the file message and the icon back to their
                ' starting state.
                Case enImpExpOperationState.SubNew
                    labProgresso.Text = BaseApp.GetString("Scegli una o più macchine da esportare.")
                    labFileError.Text = BaseApp.GetString("Nessun file selezionato.")
                    picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)

            End Select

            Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Updates the percentage label and the progress bar from the command's Progress object;
        ''' any other sender is ignored.
        ''' </summary>
        Private Sub command_progress_ProgressChanged(ByVal sender As Object, e As EventArgs)
            Application.DoEvents()

            If sender IsNot Nothing AndAlso TypeOf sender Is DataObjectCommandProgress Then
                Dim cellProgress As DataObjectCommandProgress = sender

                ' With GlobalProgress 45, the label shows the sStatus text with 45 in place of
                ' {0}.
                labProgresso.Text = String.Format(Me.sStatus, cellProgress.GlobalProgress)
                proProgresso.Value = cellProgress.GlobalProgress
            End If

            Application.DoEvents()

        End Sub


#End Region

#Region " Proprieta via Interfaccia "

        ''' <summary>
        ''' Both areas this form writes to, separated by a semicolon; the logger-event handler tells
        ''' them apart by e.TargetArea.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
            Get
                Return "Export;CheckFile"
            End Get
        End Property


        ''' <summary>
        ''' Holds every log text received since the last clear; the setter enables buDetail only
        ''' while there is something to show.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
            Get
                Return Me.sDumpContent
            End Get
            Protected Set(value As String)
                Me.sDumpContent = value
                Me.buDetail.Enabled = Not (String.IsNullOrEmpty(Me.sDumpContent))
            End Set
        End Property

#End Region

#Region " Proprieta "
        ''' <summary>
        ''' Created lazily from FactoryConfiguration and FactoryDataPath on first read, unless a
        ''' factory has been assigned first.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Factory As DataObjectFactory
            Get
                If cFactory Is Nothing Then cFactory = New DataObjectFactory(Me.FactoryConfiguration, Me.FactoryDataPath)
                Return cFactory
            End Get
            Set(ByVal value As DataObjectFactory)
                cFactory = value
            End Set
        End Property


        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Filter As String
            Get
                Return sFilter
            End Get
            Set(value As String)
                sFilter = value
            End Set
        End Property


        ''' <summary>
        ''' Backed directly by the text box, so typing in it and browsing both change the target
        ''' file.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property FileName As String
            Get
                Return txtFileName.Text
            End Get
            Set(value As String)
                txtFileName.Text = value
            End Set
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedFilterIndex As Integer
            Get
                Return Me.iSelectedFilterIndex
            End Get
            Set(value As Integer)
                Me.iSelectedFilterIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Never returns Nothing, because the list is created on first read.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedKeys As List(Of Guid)
            Get
                If lisSelectedKeys Is Nothing Then
                    lisSelectedKeys = New List(Of Guid)
                End If

                Return Me.lisSelectedKeys
            End Get
            Set(value As List(Of Guid))
                Me.lisSelectedKeys = value
            End Set
        End Property

        ''' <summary>
        ''' Builds a new list on each read. The other tables are always present; each optional one
        ''' is added when its name is in lisSubTables or when index 3 is chosen, with fraBLOB also
        ''' adding relRTFAllegato and Norma also adding Requisito. FullExport is added only for
        ''' index 3, and Statistiche always closes the list. With index 1 and an empty lisSubTables
        ''' the list has 29 names; with index 3 it has all 37, within the starting capacity of 40.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property SelectedTables As List(Of String)
            Get
                Dim lisExportTables As New List(Of String)(40)
                Dim cellOK As Boolean = (Me.SelectedFilterIndex = 3)

                lisExportTables.Add("FascicoloTecnico")
                lisExportTables.Add("Macchina")

                lisExportTables.Add("Progetto")
                lisExportTables.Add("Azienda")
                If Me.lisSubTables.Contains("AziendaLogo") Or cellOK Then lisExportTables.Add("AziendaLogo")

                lisExportTables.Add("relMacchinaNorma")
                lisExportTables.Add("docFTAS")
                lisExportTables.Add("docFTASScheda")
                lisExportTables.Add("docFTASSchedaVR")

                lisExportTables.Add("relVRPericolo")
                lisExportTables.Add("docFTVR")
                If Me.lisSubTables.Contains("norPericolo") Or cellOK Then lisExportTables.Add("norPericolo")
                lisExportTables.Add("docFTVRScheda")
                lisExportTables.Add("relVRSchedaPericolo")
                lisExportTables.Add("relVRSchedaRequisito")

                lisExportTables.Add("docFTVRSchedaAR")
                lisExportTables.Add("docFTVRSchedaARCampo")
                lisExportTables.Add("relARCampoCartello")
                lisExportTables.Add("relARCampoNorma")
                lisExportTables.Add("relARCampoPericolo")
                lisExportTables.Add("relARCampoRequisito")

                lisExportTables.Add("relVRCartello")
                If Me.lisSubTables.Contains("norCartello") Or cellOK Then lisExportTables.Add("norCartello")
                lisExportTables.Add("relVRRequisito")

                lisExportTables.Add("docFTDC")
                lisExportTables.Add("docFTDCDato")
                lisExportTables.Add("docFTDF")
                lisExportTables.Add("docFTMC")
                lisExportTables.Add("docFTMCDato")
                lisExportTables.Add("docFTLM")
                lisExportTables.Add("docFTEsterno")

                If Me.lisSubTables.Contains("fraBLOB") Or cellOK Then
                    lisExportTables.Add("fraBLOB")
                    lisExportTables.Add("relRTFAllegato")
                End If

                If Me.lisSubTables.Contains("Norma") Or cellOK Then
                    lisExportTables.Add("Norma")
                    lisExportTables.Add("Requisito")
                End If

                If cellOK Then
                    lisExportTables.Add("FullExport")
                End If

                lisExportTables.Add("Statistiche")

                Return lisExportTables
            End Get
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ExportConfig As Dictionary(Of String, String)
            Get
                Return Me.dicExportConfig
            End Get
            Protected Set(value As Dictionary(Of String, String))
                dicExportConfig = value
            End Set
        End Property

        ''' <summary>
        ''' Builds a new dictionary of the form's choices under lower-case keys. It leaves out
        ''' filename when that is empty, and selectedkeys, exportconfig and factory while their
        ''' fields are still Nothing. The fields are tested directly so that reading this never
        ''' creates the key list or the factory; selectedfilterindex and selectedtables are always
        ''' present.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Parameters As Dictionary(Of String, Object)
            Get
                Dim dicReturn As New Dictionary(Of String, Object)(10)

                If Not String.IsNullOrEmpty(Me.FileName) Then
                    dicReturn.Add("filename", Me.FileName)
                End If

                dicReturn.Add("selectedfilterindex", Me.SelectedFilterIndex)
                If Me.lisSelectedKeys IsNot Nothing Then
                    dicReturn.Add("selectedkeys", Me.SelectedKeys)
                End If
                dicReturn.Add("selectedtables", Me.SelectedTables)
                If Me.dicExportConfig IsNot Nothing Then
                    dicReturn.Add("exportconfig", Me.dicExportConfig)
                End If
                If Me.cFactory IsNot Nothing Then
                    dicReturn.Add("factory", Me.Factory)
                End If

                Return dicReturn
            End Get
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Protected ReadOnly Property FormSubOptions As frmSubExpImp
            Get
                If frmSubOptions Is Nothing Then
                    frmSubOptions = New frmSubExpImp()
                End If
                Return frmSubOptions

            End Get
        End Property

#End Region

#Region " Metodi Private "

        ''' <summary>
        ''' Builds the export command for the chosen format and wires this form's handlers to it and
        ''' to its Progress object. Index 1 and 2 give DataObjectCommandImpExp, with isCompress set
        ''' only for 1; index 3 gives the ePUB command, which gets no compression flag. Any other
        ''' index leaves cellReturn Nothing, so the AddRange below throws, and the Catch logs it and
        ''' returns Nothing, as it does for any failure here.
        ''' </summary>
        Private Function priGetCommand(ByVal dsExternal As DataSet) As DataObjectCommand
            Dim cellReturn As DataObjectCommand = Nothing

            Try
                Select Case Me.SelectedFilterIndex
                    Case 1, 2
                        cellReturn = New DataObjectCommandImpExp("Export" & Me.DataMemberTable)
                        With CType(cellReturn, DataObjectCommandImpExp)
                            AddHandler .OperationStateChanged, AddressOf command_OperationStateChanged
                            AddHandler .ExceptionThrown, AddressOf command_ExceptionThrown

                            .FileName = Me.FileName
                            .dsExternal = dsExternal

                            AddHandler .Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                            AddHandler .Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                            .isCompress = (Me.SelectedFilterIndex = 1)

                            If Me.dicExportConfig IsNot Nothing AndAlso Me.dicExportConfig.Count > 0 Then
                                For Each cellValue As KeyValuePair(Of String, String) In Me.ExportConfig
                                    .ExportConfig(cellValue.Key) = cellValue.Value
                                Next
                            End If

                        End With

                    Case 3 'ePUB
                        cellReturn = New ePUB.commandEPUBFascicoloTecnico("Export" & Me.DataMemberTable)
                        With CType(cellReturn, ePUB.commandEPUBFascicoloTecnico)
                            AddHandler .OperationStateChanged, AddressOf command_OperationStateChanged
                            AddHandler .ExceptionThrown, AddressOf command_ExceptionThrown

                            .FileName = Me.FileName
                            .dsExternal = dsExternal

                            AddHandler .Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                            AddHandler .Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                            If Me.dicExportConfig IsNot Nothing AndAlso Me.dicExportConfig.Count > 0 Then
                                For Each cellValue As KeyValuePair(Of String, String) In Me.ExportConfig
                                    .ExportConfig(cellValue.Key) = cellValue.Value
                                Next
                            End If

                        End With

                End Select

                ' The command receives the SelectedTables names in their order, and every child
                ' table is set not to clear before filling, so the repeated executions in
                ' priExport, one per key, are not told to clear what earlier keys loaded.
                cellReturn.ChildTables.AddRange(Me.SelectedTables)
                For Each cellTabName As String In cellReturn.ChildTables
                    cellReturn.LoadParameters(cellTabName).ClearBeforeFill = False
                Next

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.Critical, ex)

                cellReturn = Nothing
            End Try

            Return cellReturn
        End Function

        ''' <summary>
        ''' Runs the export and returns the command's final OperationState; the result is Aborted
        ''' when no command could be built.
        ''' </summary>
        Private Function priExport() As enImpExpOperationState
            Dim ggStatus As enImpExpOperationState = enImpExpOperationState.Aborted
            Dim cell As DataObjectCommand = Nothing
            Dim delePutHandler As EventHandler = Nothing

            Try
                ' OK stays disabled for the whole run and is enabled again in Finally, so a click
                ' handled during DoEvents cannot start a second export.
                buOk.Enabled = False

                Dim docFascicolo As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)(Me.DataMemberTable)
                Dim dsCycling As New Datasets.cemfuDataSet

                ' Copies only rows in ModifiedCurrent state, which are the rows marked by
                ' SetModified when they were checked in the grid or by priCheckAll.
                For Each rowVWMAC As Datasets.cemfuDataSet.MacchinaProgettoViewRow In CType(Me.ConsumerDataSource, Datasets.cemfuDataSet).MacchinaProgettoView.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent)
                    dsCycling.Tables("MacchinaProgettoView").ImportRow(rowVWMAC)
                Next

                cell = Me.priGetCommand(dsCycling)
                If cell IsNot Nothing Then
                    ' While data is being processed, a buCancel click sets Canceled and moves the
                    ' command to Aborted; in any other state the click does nothing here. The
                    ' handler exists only for this run and is removed in Finally.
                    delePutHandler = New EventHandler(Sub(sender, e)

                                                          If cell IsNot Nothing AndAlso CType(CType(cell, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter), ICommandTransfer).OperationState = Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.ProcessingData Then
                                                              cell.Canceled = True
                                                              CType(CType(cell, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter), ICommandTransfer).OperationState = Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Aborted
                                                          End If
                                                      End Sub
                                        )

                    AddHandler Me.buCancel.Click, delePutHandler

                    ' ItemCount is the number of keys, and the same command and the same dataset
                    ' are reused for every key, with KeyValue switched before each Execute.
                    cell.Progress.ItemCount = Me.SelectedKeys.Count
                    For Each cellKey As Guid In Me.SelectedKeys
                        cell.KeyValue = cellKey
                        docFascicolo.Execute(dsCycling, cell)
                    Next

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.Critical, ex)
                ' Marking the command Aborted makes the Finally return Aborted, so buOk_Click
                ' shows no completion message.
                If cell IsNot Nothing Then CType(CType(cell, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter), ICommandTransfer).OperationState = enImpExpOperationState.Aborted

            Finally
                RemoveHandler Me.buCancel.Click, delePutHandler
                buOk.Enabled = True

                ' The state is read before the handlers are detached and the command disposed;
                ' detaching stops this form from being called by a disposed command.
                If cell IsNot Nothing Then
                    ggStatus = CType(CType(cell, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter), ICommandTransfer).OperationState
                    RemoveHandler cell.ExceptionThrown, AddressOf command_ExceptionThrown
                    RemoveHandler CType(CType(cell, Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter), ICommandTransfer).OperationStateChanged, AddressOf command_OperationStateChanged

                    RemoveHandler cell.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                    RemoveHandler cell.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                    cell.Dispose()

                End If

            End Try

            Return ggStatus
        End Function

        ''' <summary>
        ''' Returns True only when the grid layout loads and the GetMacchine command fills
        ''' ConsumerDataSource without an exception; if the layout does not load, the grid is not
        ''' bound here and the result is False.
        ''' </summary>
        Private Function priLoadMacchine() As Boolean
            Dim cellReturn As Boolean = False

            Try
                grdPreview.ColumnCheckVisible = True
                grdPreview.ColumnRadioVisible = False
                grdPreview.ColumnIconVisible = True

                If grdPreview.LoadLayout("DOC.PRO.MAC", True) Then
                    Dim tabFascicolo As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("FascicoloTecnico")

                    Using cellCommand As New DataObjectCommand("GetMacchine", Nothing)
                        tabFascicolo.Execute(Me.ConsumerDataSource, cellCommand)
                    End Using

                    grdPreview.SetDataSource(Me.ConsumerDataSource, "MacchinaProgettoView")

                    If Not String.IsNullOrEmpty(Me.Filter) Then 'se la macchina ha il filtro va checkato in automatico se no va lasciata la scelta manuale
                        ' The filter both narrows what the grid shows and decides which rows
                        ' priCheckAll selects.
                        Me.grdPreview.BindingSourceFilter = Me.Filter
                        Me.priCheckAll()
                    End If

                    cellReturn = True

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                cellReturn = False

            End Try

            Return cellReturn
        End Function

        ''' <summary>
        ''' Adds the GUID of each row matching Filter to SelectedKeys, marks the row Modified, then
        ''' checks all grid rows. Rows with flLinea set go to the front and the others to the end,
        ''' so rows A (False), B (True) and C (False) in table order give B, A, C. A Null flLinea
        ''' counts as False, and keys already present keep their place.
        ''' </summary>
        Private Sub priCheckAll()
            Try
                If Me.ConsumerDataSource.Tables.Contains("MacchinaProgettoView") Then
                    Dim rowTABS As DataRow() = Me.ConsumerDataSource.Tables("MacchinaProgettoView").Select(Me.Filter)
                    If rowTABS IsNot Nothing AndAlso rowTABS.Length > 0 Then
                        For Each rowTAB As DataRow In rowTABS
                            Dim keyGUID As Guid = rowTAB("GUID")
                            If Not Me.SelectedKeys.Contains(keyGUID) Then
                                Dim boLinea As Boolean = False 'ControllaLINE
                                If Not rowTAB.IsNull("flLinea") Then
                                    boLinea = rowTAB("flLinea")
                                End If

                                If boLinea Then
                                    Me.SelectedKeys.Insert(0, keyGUID) 'messo l'inset a 0 x metterlo al primo posto
                                Else
                                    Me.SelectedKeys.Add(keyGUID)
                                End If

                                rowTAB.SetModified()
                            End If
                        Next

                    End If

                End If

                Me.grdPreview.CheckUnCheckAll(True)

            Catch ex As Exception
                ' On failure the grid checks and the key list are both emptied, so no partial
                ' selection survives.
                Me.grdPreview.CheckUnCheckAll(False)
                SelectedKeys.Clear()
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally
                ' OK needs at least one key and a non-empty file name; the check-state handler
                ' applies the same rule after every change.
                Me.buOk.Enabled = (SelectedKeys.Count > 0 And Me.FileName <> String.Empty)

            End Try

        End Sub

#End Region

#Region " Eventi Form "

        ''' <summary>
        ''' Unsubscribes only when the constructor subscribed, that is in legacy mode, and then
        ''' drops both delegates.
        ''' </summary>
        Private Sub frmExportMacchina_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
            If Me.deleLogClearedDelegate IsNot Nothing Then
                BaseApp.Current.GlobalLogger.UnSubscribe(Me)
                Me.deleLogClearedDelegate = Nothing
                Me.deleLogEventTriggeredDelegate = Nothing
            End If

        End Sub

        Private Sub frmExportMacchina_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' The configuration button appears only for the values "ALL" or "EXP" chosen in the
            ' constructor.
            buExportConfig.Visible = (Me.sSystemConfigValue = "ALL" Or Me.sSystemConfigValue = "EXP")

            Me.priLoadMacchine()

        End Sub


#End Region

#Region " Eventi su grid "

        ''' <summary>
        ''' Keeps SelectedKeys and the row state in step with the check box. Checking adds the GUID
        ''' once and marks the row Modified so that priExport copies it; unchecking removes the GUID
        ''' and rejects the row's changes so that it drops out of ModifiedCurrent. Newly checked
        ''' keys go to the end, while priCheckAll puts flLinea rows first.
        ''' </summary>
        Private Sub grdPreview_CheckStatePutting(sender As Object, e As DataListViewCheckStateCancelEventArgs) Handles grdPreview.CheckStatePutting
            ' An Indeterminate check is treated as Unchecked, so a row is either selected or not.
            If e.CheckValue = CheckState.Indeterminate Then
                e.CheckValue = CheckState.Unchecked
            End If

            If e.RowObject IsNot Nothing AndAlso TypeOf (e.RowObject) Is DataRowView Then
                Dim rowTuser As DataRowView = e.RowObject
                Select Case e.CheckValue
                    Case CheckState.Checked : Dim keyGUID As Guid = rowTuser("GUID")
                        If Not Me.SelectedKeys.Contains(keyGUID) Then
                            Me.SelectedKeys.Add(keyGUID)
                            rowTuser.Row.SetModified()
                        End If

                    Case CheckState.Unchecked : Dim keyGUID As Guid = rowTuser("GUID")
                        If Me.SelectedKeys.Contains(keyGUID) Then
                            Me.SelectedKeys.Remove(keyGUID)
                            rowTuser.Row.RejectChanges()
                        End If

                    Case Else

                End Select

                Me.buOk.Enabled = (SelectedKeys.Count > 0 And Me.FileName <> String.Empty)

            End If

        End Sub

#End Region

#Region " Eventi "

        ''' <summary>
        ''' The dialog starts from the current file name, or from TempFiles.GetDefaultFileName given
        ''' the localized "Macchine", and from the current filter index. After OK, both are taken
        ''' back, and the chosen filter index decides which command priGetCommand builds.
        ''' </summary>
        Private Sub buBrowse_Click(sender As Object, e As EventArgs) Handles buBrowse.Click
            If Not String.IsNullOrEmpty(Me.FileName) Then
                diaSave.FileName = Me.FileName
            Else
                diaSave.FileName = TempFiles.GetDefaultFileName(BaseApp.GetString("Macchine"), String.Empty)
            End If
            Me.diaSave.FilterIndex = Me.SelectedFilterIndex

            If Me.diaSave.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(diaSave.FileName) Then
                Me.FileName = diaSave.FileName
                Me.SelectedFilterIndex = Me.diaSave.FilterIndex
                ' The file name was just set to a non-empty value, so only the key count is
                ' tested.
                Me.buOk.Enabled = (Me.SelectedKeys.Count > 0)
            End If

        End Sub

        ''' <summary>
        ''' Wired only by the constructor in legacy mode; event 2601 with the file name is raised
        ''' for any final state other than Aborted.
        ''' </summary>
        Private Sub buOk_Click(sender As Object, e As EventArgs)
            If Me.priExport() <> enImpExpOperationState.Aborted Then
                If BaseApp.Current.EventMan.Generate(2601, Me.FileName) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If

        End Sub

        Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
            Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
        End Sub

        ''' <summary>
        ''' The dialog edits lisSubTables, and the list it holds afterwards replaces the field
        ''' whatever the dialog result, changing what SelectedTables returns.
        ''' </summary>
        Private Sub buSubExpChoose_Click(sender As Object, e As EventArgs) Handles buSubExpChoose.Click
            Me.FormSubOptions.SubTabelle = Me.lisSubTables
            Me.FormSubOptions.TitleWin = String.Format(Me.FormSubOptions.TitleWin, BaseApp.GetString("Esportare").ToLower, BaseApp.GetString("Esportati su").ToLower)
            Me.FormSubOptions.ShowDialog(Me)

            Me.lisSubTables = FormSubOptions.SubTabelle

        End Sub

        ''' <summary>
        ''' Collects configuration rows whose Dato contains export:config or import:config: the
        ''' system user's rows go into GlobalScope and the current user's rows into UserScope. Any
        ''' row whose key or value is Null or empty after trimming is skipped. Only a confirmed
        ''' dialog replaces ExportConfig with SelectedScope, which priGetCommand then copies into
        ''' the command.
        ''' </summary>
        Private Sub buExportConfig_Click(sender As Object, e As EventArgs) Handles buExportConfig.Click

            Dim cellFiltro As String = " Dato LIKE '%export:config%' OR Dato LIKE '%import:config%' "
            Dim rowAlterConfig() As DataRow = clUtente.SystemUser.EsportaConfigurazione(cellFiltro, DataViewRowState.None)
            Dim oFrm As New frmSubExpImpAboutConfig
            oFrm.Text = Me.buExportConfig.Text
            oFrm.TitleWin = String.Format(oFrm.TitleWin, Me.buExportConfig.Text, BaseApp.GetString("Esportare").ToLower, BaseApp.GetString("Esportati su").ToLower)

            If rowAlterConfig IsNot Nothing AndAlso rowAlterConfig.Length > 0 Then
                For Each row As DataRow In rowAlterConfig
                    Dim cellKey As String = If(row.IsNull("Dato"), String.Empty, row("Dato").ToString.Trim)
                    Dim cellValue As String = If(row.IsNull("Valore"), String.Empty, row("Valore").ToString.Trim)

                    If Not String.IsNullOrEmpty(cellKey) AndAlso Not String.IsNullOrEmpty(cellValue) Then
                        oFrm.GlobalScope.Add(cellKey, cellValue)
                    End If
                Next
            End If

            Dim rowUserConfig() As DataRow = clUtente.CurrentUser.EsportaConfigurazione(cellFiltro, DataViewRowState.None)

            If rowUserConfig IsNot Nothing AndAlso rowUserConfig.Length > 0 Then
                For Each row As DataRow In rowUserConfig
                    Dim cellKey As String = If(row.IsNull("Dato"), String.Empty, row("Dato").ToString.Trim)
                    Dim cellValue As String = If(row.IsNull("Valore"), String.Empty, row("Valore").ToString.Trim)

                    If Not String.IsNullOrEmpty(cellKey) AndAlso Not String.IsNullOrEmpty(cellValue) Then
                        oFrm.UserScope.Add(cellKey, cellValue)
                    End If
                Next
            End If

            If oFrm.ShowDialog(Me) = DialogResult.OK Then
                Me.ExportConfig = oFrm.SelectedScope
            End If
            oFrm.Dispose()

        End Sub

        ''' <summary>
        ''' Shows the collected log text read-only in a message box with extra information; nothing
        ''' happens while the text is empty.
        ''' </summary>
        Private Sub buDetail_Click(sender As Object, e As EventArgs) Handles buDetail.Click
            If Not String.IsNullOrEmpty(Me.DumpContent) Then
                Dim cellForm As New Framework.UI.frmMsgBoxExtraInfo With {.Info = Me.DumpContent, .ReadOnlyInfo = True, .CancelVisible = False}
                cellForm.ShowDialog()
                cellForm.Dispose()
            End If
        End Sub

#End Region

#Region " Costruttore "

        ''' <summary>
        ''' In legacy mode the form subscribes to the global logger and wires OK to run the export
        ''' here. Otherwise Cancel becomes a close button, the progress panel is hidden and this
        ''' constructor wires no handler to OK. Everything after InitializeComponent is skipped in
        ''' design mode.
        ''' </summary>
        Public Sub New(ByVal boLegacy As Boolean)

            Me.InitializeComponent()

            If Not BaseApp.DesignMode Then
                BaseApp.FixDefaultFont(Me.Controls)
                If BaseApp.Current.ThemeMan IsNot Nothing Then
                    BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                End If

                ' The current user's value is used when it is non-empty; otherwise the system
                ' user's value is used.
                Me.sSystemConfigValue = If(Not String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")), clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config"), clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config"))
                Me.sStatus = BaseApp.GetString("Esportazione elementi in corso ({0}%)...")

                If boLegacy Then
                    Me.deleLogClearedDelegate = AddressOf _globalLogger_LogClearedDelegate
                    Me.deleLogEventTriggeredDelegate = AddressOf _globalLogger_LogEventTriggeredDelegate

                    ' Both delegates are assigned before Subscribe, so the listener properties
                    ' already return them when the form subscribes.
                    BaseApp.Current.GlobalLogger.Subscribe(Me)

                    AddHandler buOk.Click, AddressOf buOk_Click

                Else
                    buCancel.Text = BaseApp.GetString("C&hiudi")
                    panProgresso.Visible = False

                End If

                Me.grdPreview.SmallImageList = Global.Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Global.Jallavik.Framework.UI.Icons.enIconSize.Size16x16)
                Me.grdPreview.AllowWordWrap = False

                Me.hlpProv.HelpNamespace = BaseApp.HelpFile
                Me.diaSave.Filter = BaseApp.Current.GetDialogFilter("EXPMAC")
                Me.diaSave.AddExtension = True
                ' Index 1 matches the starting value of iSelectedFilterIndex.
                Me.diaSave.FilterIndex = 1
                Me.picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)

            End If

        End Sub

#End Region

#Region " IAppWinStyle "

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
            Get
                Return New System.Windows.Forms.Control() {Me.panTitolo}
            End Get
        End Property

#End Region

#Region " IGlobalLoggerExtendedListener "

        Public ReadOnly Property LogClearedDelegate As EventHandler(Of Jallavik.Framework.EventArgs(Of String)) Implements IGlobalLoggerBaseListener.LogClearedDelegate
            Get
                Return Me.deleLogClearedDelegate
            End Get
        End Property

        ''' <summary>
        ''' Follows the logger's own minimum severity rather than a value kept by the form.
        ''' </summary>
        Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerBaseListener.MinimalSeverity
            Get
                Return BaseApp.Current.GlobalLogger.MinimalSeverity
            End Get
        End Property

        Public ReadOnly Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
            Get
                Return Me.deleLogEventTriggeredDelegate
            End Get
        End Property

        ''' <summary>
        ''' Empties the dump for any cleared area but blanks only the label of the area named:
        ''' CheckFile clears labFileError and Export clears labProgresso.
        ''' </summary>
        Private Sub _globalLogger_LogClearedDelegate(sender As Object, e As Jallavik.Framework.EventArgs(Of String))
            Me.DumpContent = String.Empty

            If e.Value = "CheckFile" Then
                Me.labFileError.Text = String.Empty
            ElseIf e.Value = "Export" Then
                Me.labProgresso.Text = String.Empty
            End If

        End Sub

        Private Sub _globalLogger_LogEventTriggeredDelegate(sender As Object, e As ExtendedLogEventArgs)
            ' Every event text goes into the dump; only events at or above DBGDebug in the enum's
            ' order also update a label or the CheckFile icon.
            Me.DumpContent &= e.Text

            If e.Severity >= enGlobalLoggerSeverity.DBGDebug Then
                Application.DoEvents()

                ' The text is split into lines, so the labels show its first non-empty line. Empty
                ' text gives no element, and the length check then skips it.
                Dim rowsText() As String = e.Text.Split(Environment.NewLine.ToCharArray, StringSplitOptions.RemoveEmptyEntries)

                If rowsText IsNot Nothing AndAlso rowsText.Length > 0 Then
                    If e.TargetArea = "CheckFile" Then
                        Me.picFileError.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)
                        Me.labFileError.Text = rowsText(0)
                    ElseIf e.TargetArea = "Export" Then
                        Me.labProgresso.Text = rowsText(0)

                    End If
                End If

                Application.DoEvents()

            End If
        End Sub

        ''' <summary>
        ''' Joins TargetArea and MinimalSeverity; with MinimalSeverity Info this gives
        ''' "Export;CheckFile - Info".
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
            Get
                Return String.Format("{0} - {1}", Me.TargetArea, Me.MinimalSeverity)
            End Get
        End Property

#End Region

#Region " IFactoryConsumer "

        ''' <summary>
        ''' Configuration name passed, together with FactoryDataPath, when Factory creates its
        ''' DataObjectFactory.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property FactoryConfiguration As String Implements IFactoryConsumer.FactoryConfiguration
            Get
                Return "cemfu.sqlclient"
            End Get
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property DataMemberTable As String Implements IFactoryConsumer.DataMemberTable
            Get
                Return "FascicoloTecnico"
            End Get
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property FactoryDataPath As String Implements IFactoryConsumer.FactoryDataPath
            Get
                ' The application's folder is the data path given to the factory.
                Return My.Application.Info.DirectoryPath
            End Get
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property ConsumerDataSource As DataSet Implements IFactoryConsumer.ConsumerDataSource
            Get
                ' Created on first read and kept for the life of the form, so loading, checking
                ' and exporting all work on the same rows.
                If dsConsumerDataSource Is Nothing Then dsConsumerDataSource = New Datasets.cemfuDataSet

                Return dsConsumerDataSource
            End Get
        End Property

#End Region

    End Class

End Namespace
