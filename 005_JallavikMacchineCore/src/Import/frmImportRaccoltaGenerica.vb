' Imports one collection at a time from an external file into the cemfuDataSet database, using a
' DataObjectCommandImpExp that the caller passes to the constructor. Choosing a file runs
' priPreview, which loads the file into a temporary dataset, checks its version and fills the
' in-memory Raccolta table that grdPreview shows. Pressing OK runs priImporta, which sets the
' command's ChildTables and KeyValue for the selected row and executes a data object made by the
' factory. The command reports back through handlers attached in the constructor and removed on
' FormClosed. Log lines for the Import and CheckFile areas come back through priLogEventTriggered,
' which updates the status labels and builds DumpContent.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Narbware
Imports System.ComponentModel
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Users
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Macchine.Datasets

Namespace Import
''' <summary>
''' Dialog that shows the collections found in a file and imports the one the user selects. It
''' implements the logger listener and dumper interfaces so that its own log output drives its
''' status labels and its Details text.
''' </summary>
Public Class frmImportRaccoltaGenerica
    Implements IAppWinStyle
    Implements IGlobalLoggerExtendedListener
    Implements IGlobalLoggerDumper

    ''' <summary>
    ''' Created in the constructor only when it is still Nothing. priImporta asks it for data
    ''' objects by table name.
    ''' </summary>
    Protected factory As DataObjectFactory
    ''' <summary>
    ''' Holds the user's export/import system setting, or the system user's setting when the user
    ''' has none. The Load handler shows the import-configuration button only for "ALL" or "IMP".
    ''' </summary>
    Private sSystemConfigValue As String = String.Empty
    ''' <summary>
    ''' Localized format string whose {0} receives the global progress percentage while data is
    ''' being processed.
    ''' </summary>
    Private sStatus As String = String.Empty
    Private il16 As ImageList = Nothing

    ''' <summary>
    ''' The backing fields below are created lazily by their properties, and DataSource is also
    ''' released on FormClosed.
    ''' </summary>
    Private dsDataSource As cemfuDataSet = Nothing
    Private dsInternalDataSource As DataSet = Nothing
    Private cmdInternalCommand As DataObjectCommandImpExp = Nothing
    Private frmMessage As frmImportMessage = Nothing

    ''' <summary>
    ''' Subscribed to the exception events of both the command and its Progress object. It reports
    ''' event 2702 with the current file name and then marks the operation Aborted, which stops
    ''' buOk_Click from reporting success.
    ''' </summary>
    Private Sub command_ExceptionThrown(ByVal sender As Global.Jallavik.DataObjects.Library.DataObjectCommand, ByVal e As Global.Jallavik.DataObjects.Library.Events.ExceptionThrownEventArgs)
        BaseApp.Current.EventMan.Generate(2702, e.Exception, {InternalCommand.FileName})
        BaseApp.Current.EventMan.Display()
        InternalCommand.OperationState = enImpExpOperationState.Aborted
    End Sub

    ''' <summary>
    ''' Pumps pending window messages before and after logging, so the labels and the progress bar
    ''' repaint while the import runs synchronously from a button click.
    ''' </summary>
    Private Sub command_OperationStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Application.DoEvents()

        Select Case InternalCommand.OperationState
            Case enImpExpOperationState.Aborted
                ' In questo caso l'importazione è stata annullata dall'utente
                BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Operazione di importazione annullata."))
                ' Generate returns whether the event should be shown, so Display is called only in
                ' that case.
                If BaseApp.Current.EventMan.Generate(2704) Then
                    BaseApp.Current.EventMan.Display()
                End If
            Case enImpExpOperationState.CheckFile
                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("Controllo validità del file {0}...", txtFileName.Text))
            Case enImpExpOperationState.Completed
                ' A completed run logs a different message when it was only a simulation, which
                ' cheSimulation sets on the command.
                If Not InternalCommand.IsSimulation Then
                    ' In questo caso l'importazione è terminata con successo
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Importazione effettuata con successo."))
                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("La simulazione dell'importazione è stata completata con successo."))
                End If
            Case enImpExpOperationState.ProcessingData
                BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Importazione elementi in corso..."))
            Case enImpExpOperationState.ProcessingFile
                BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Salvataggio elementi in corso..."))
            Case enImpExpOperationState.ProcessingFile
                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("Caricamento del file {0}...", txtFileName.Text))
            ' The initial state resets both status labels and the file icon to the "no file
            ' chosen" prompt.
            Case enImpExpOperationState.SubNew
                labProgresso.Text = BaseApp.GetString("Scegli un file per iniziare l'importazione.")
                labFileError.Text = BaseApp.GetString("Nessun file selezionato.")
                picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)
        End Select

        Application.DoEvents()
    End Sub

    Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As EventArgs)
        Application.DoEvents()

        ' The percentage is logged only while data is processed. Each line reaches labProgresso
        ' through priLogEventTriggered, for example "...(40%)..." when GlobalProgress is 40.
        If InternalCommand.OperationState = enImpExpOperationState.ProcessingData Then
            BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, String.Format(sStatus, InternalCommand.Progress.GlobalProgress))
        End If

        proProgresso.Value = InternalCommand.Progress.GlobalProgress

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Raised by the command when a record in the file collides with one in the database. One
    ''' frmImportMessage instance is reused for every request.
    ''' </summary>
    Private Sub command_RequestUserFeedBack(ByVal sender As Object, ByVal e As RequestUserFeedBackEventArgs)
        FormMessage.UserFeedback = e.UserFeedBack
        FormMessage.Init(e.ExternalData, e.DatabaseData)

        ' OK copies the user's choice and the "skip further prompts" flag back into the event
        ' args. Any other result cancels and aborts the whole import.
        If FormMessage.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            e.SkipFeedBack = FormMessage.SkipWindows
            e.UserFeedBack = FormMessage.UserFeedback
        Else
            InternalCommand.OperationState = enImpExpOperationState.Aborted
            InternalCommand.Canceled = True
        End If

        ' The decision is logged in both cases, including after an abort.
        priLogOverWrite(e)
    End Sub

#Region "Property"
#Region "Data Sources"
    ''' <summary>
    ''' Created on first access. FormClosed disposes it and resets the field, so a later access
    ''' would build a new one. fraVersione is filled into it once and then reused across files.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataSource As cemfuDataSet
        Get
            If dsDataSource Is Nothing Then
                dsDataSource = New cemfuDataSet()
            End If

            Return dsDataSource
        End Get
    End Property

    ''' <summary>
    ''' In-memory summary table bound to grdPreview. Tabella holds either a table name (norPericolo,
    ''' norCartello) or "docFTVR.SC1:&lt;guid&gt;" / "docFTVR.SC2:&lt;guid&gt;". DS holds the schema
    ''' detail type, and TotaleElementi holds the count shown per collection.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property InternalDataSource As DataSet
        Get
            If dsInternalDataSource Is Nothing Then
                dsInternalDataSource = New DataSet("RiepilogoRaccolte")
                Dim dtRaccolte As New DataTable("Raccolta")
                dtRaccolte.Columns.Add("Tabella", GetType(String))
                dtRaccolte.Columns.Add("GruppoTematico", GetType(String))
                dtRaccolte.Columns.Add("DS", GetType(String))
                dtRaccolte.Columns.Add("Localizzazione", GetType(String))
                dtRaccolte.Columns.Add("TotaleElementi", GetType(Integer))
                dsInternalDataSource.Tables.Add(dtRaccolte)
            End If

            Return dsInternalDataSource
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Assigned from the constructor argument. The event handlers are attached to, and later
    ''' removed from, the command held here.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property InternalCommand As DataObjectCommandImpExp
        Get
            Return cmdInternalCommand
        End Get
        Protected Set(value As DataObjectCommandImpExp)
            cmdInternalCommand = value
        End Set
    End Property

    ''' <summary>
    ''' Created on the first feedback request and then reused for every later request during this
    ''' form's life.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property FormMessage As frmImportMessage
        Get
            If frmMessage Is Nothing Then
                frmMessage = New frmImportMessage()
            End If

            Return frmMessage
        End Get
    End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Loads the file named in txtFileName, checks its version and rebuilds the list of importable
    ''' collections. Results are reported only through the CheckFile log area, so no value is
    ''' returned.
    ''' </summary>
    Private sub priPreview
        Try
            Dim dsTempData As New cemfuDataSet
            Dim dtSource As DataTable = InternalDataSource.Tables("Raccolta")
            ' Both log areas are cleared so the labels and the dump describe only the file now
            ' being read.
            BaseApp.Current.GlobalLogger.Clear("CheckFile")
            BaseApp.Current.GlobalLogger.Clear("Import")
            ' OK, configuration and the grid stay disabled unless a valid file with at least one
            ' collection is found below.
            buOk.Enabled = False
            buImportConfig.Enabled = False
            grdPreview.SetDataSource(Nothing, String.Empty)
            grdPreview.Enabled = False
            grdPreview.SelectedIndex = -1
            ' The list holds only the collections of the file now chosen.
            dtSource.Rows.Clear()
            ' A fresh temporary dataset is used for each file, so rows read from an earlier file
            ' cannot appear in the preview.
            InternalCommand.dsExternal = dsTempData
            InternalCommand.FileName = txtFileName.Text
            ' Clearing isLoaded drops the version check cached for the file read before.
            InternalCommand.isLoaded = False
            labPreview.Text = BaseApp.GetString("Raccolte contenute nel file:")
            
            ' LoadFile reads the file into dsExternal, which is dsTempData, so the loops below
            ' inspect the file's content and not the database.
            If InternalCommand.LoadFile Then
                ' Passed to CheckVersion, and later placed in DumpContent as the list of
                ' unavailable functions when the file comes from a newer version.
                Dim sVersion As String = "CEM47"
                ' fraVersione is loaded from the database only when it is still empty, so later
                ' previews reuse the same rows.
                If DataSource.fraVersione.Rows.Count = 0 Then
                    Using vTA As New cemfuDataSetTableAdapters.fraVersioneTableAdapter
                        vTA.Fill(DataSource.fraVersione)
                    End Using
                End If
                Dim enCheck As enCheckFileVersion = InternalCommand.CheckVersion(DataSource, sVersion)
                ' Only results ordered below Unknown (same, previous or next version) are
                ' accepted. Unknown and anything above it reject the file.
                If enCheck < enCheckFileVersion.Unknown Then
                    If buImportConfig.Visible Then
                        buImportConfig.Enabled = True
                    End If
                    
                    ' Each hazard group view row becomes one collection. Rows with no group name
                    ' or a zero or null total are skipped. For example, group "A" with
                    ' TotalePericoli 5 adds norPericolo / A / 5, while a null total counts as 0
                    ' and adds nothing.
                    If dsTempData.norPericoloGruppoView.Rows.Count > 0 Then
                        For Each nRec As cemfuDataSet.norPericoloGruppoViewRow In dsTempData.norPericoloGruppoView.Rows
                            Dim sGruppoTematico As String = If(nRec.IsGruppoTematicoNull, String.Empty, nRec.GruppoTematico)
                            Dim sLocalizzazione As String = If(nRec.IsLocalizzazioneNull, String.Empty, nRec.Localizzazione)
                            Dim nTotale As Integer = If(nRec.IsTotalePericoliNull, 0, nRec.TotalePericoli)
                            If Not String.IsNullOrEmpty(sGruppoTematico) AndAlso _
                                nTotale > 0 Then
                                Dim drSRC As DataRow = dtSource.NewRow()
                                drSRC("Tabella") = "norPericolo"
                                drSRC("GruppoTematico") = sGruppoTematico
                                drSRC("DS") = String.Empty
                                drSRC("Localizzazione") = sLocalizzazione
                                drSRC("TotaleElementi") = nTotale
                                dtSource.Rows.Add(drSRC)
                            End If
                        Next
                    End If
                    ' The same rule applied to sign groups, using TotaleCartelli as the count.
                    If dsTempData.norCartelloGruppoView.Rows.Count > 0 Then
                        For Each nRec As cemfuDataSet.norCartelloGruppoViewRow In dsTempData.norCartelloGruppoView.Rows
                            Dim sGruppoTematico As String = If(nRec.IsGruppoTematicoNull, String.Empty, nRec.GruppoTematico)
                            Dim sLocalizzazione As String = If(nRec.IsLocalizzazioneNull, String.Empty, nRec.Localizzazione)
                            Dim nTotale As Integer = If(nRec.IsTotaleCartelliNull, 0, nRec.TotaleCartelli)
                            If Not String.IsNullOrEmpty(sGruppoTematico) AndAlso _
                                nTotale > 0 Then
                                Dim drSRC As DataRow = dtSource.NewRow()
                                drSRC("Tabella") = "norCartello"
                                drSRC("GruppoTematico") = sGruppoTematico
                                drSRC("DS") = String.Empty
                                drSRC("Localizzazione") = sLocalizzazione
                                drSRC("TotaleElementi") = nTotale
                                dtSource.Rows.Add(drSRC)
                            End If
                        Next
                    End If
                    ' Each technical file of type SC1 or SC2 becomes its own collection. A null
                    ' Tipo is treated as SC2, and other types are ignored.
                    If dsTempData.FascicoloTecnico.Rows.Count > 0 
                        For Each nRec As cemfuDataSet.FascicoloTecnicoRow In dsTempData.FascicoloTecnico.Rows
                            Dim sTipo As String = If(nRec.IsTipoNull, "SC2", nRec.Tipo)
                            If sTipo = "SC1" Or sTipo = "SC2" Then
                                ' The GUID is encoded after the colon so priImporta can recover
                                ' it, while the "docFTVR.SCn" prefix drives the grid's label,
                                ' group and icon.
                                Dim sTabella As String = String.Format("docFTVR.{0}:{1}", sTipo, nRec.GUID.ToString)
                                Dim sGruppoTematico As String = If(nRec.IsTitoloNull, String.Empty, nRec.Titolo)
                                Dim sLocalizzazione As String = If(nRec.IsLocalizzazioneNull, String.Empty, nRec.Localizzazione)
                                ' The count is 1 when the file has no docFTVR row with the same
                                ' GUID, and 2 when it has one.
                                Dim rRel As cemfuDataSet.docFTVRRow = dsTempData.docFTVR.FindByGUID(nRec.GUID)
                                Dim nTotale As Integer = If(rRel Is Nothing, 1, 2)
                                ' Schemas need only a title, and no minimum count is checked for
                                ' them.
                                If Not String.IsNullOrEmpty(sGruppoTematico) Then
                                    Dim drSRC As DataRow = dtSource.NewRow()
                                    Dim sTipoDettaglio As String = String.Empty
                                    drSRC("Tabella") = sTabella
                                    drSRC("GruppoTematico") = sGruppoTematico
                                    ' Detail type: "Sconosciuto" without a docFTVR row, "Generico"
                                    ' when that row has neither GUID_Norma nor GUID_norPericolo,
                                    ' otherwise "Specifico".
                                    If rRel Is Nothing Then
                                        sTipoDettaglio = BaseApp.GetString("Sconosciuto")
                                    ElseIf rRel.IsGUID_NormaNull AndAlso rRel.IsGUID_norPericoloNull Then
                                        sTipoDettaglio = BaseApp.GetString("Generico")
                                    Else
                                        sTipoDettaglio = BaseApp.GetString("Specifico")
                                    End If
                                    drSRC("DS") = sTipoDettaglio
                                    drSRC("Localizzazione") = sLocalizzazione
                                    drSRC("TotaleElementi") = nTotale
                                    dtSource.Rows.Add(drSRC)
                                End If
                            End If
                        Next
                    End If

                    ' The grid is bound only when at least one collection was found. OK stays
                    ' disabled until grdPreview_SelectedIndexChanged sees a selection.
                    If dtSource.Rows.Count > 0 Then
                        grdPreview.SetDataSource(InternalDataSource, "Raccolta")
                        grdPreview.Enabled = True
                        ' The total comes from the command's progress item count and is not the
                        ' sum of the TotaleElementi column.
                        labPreview.Text = String.Format(BaseApp.GetString("Scegliere una raccolta da importare. In totale il file contiene {0} elementi."), InternalCommand.Progress.ItemCount)

                        Select Case enCheck
                            Case enCheckFileVersion.SameVersion
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetString("Il file è valido."))
                            Case enCheckFileVersion.PreviousVersion
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Warning, BaseApp.GetString("Il file è valido, ma è stato generato da una vecchia versione."))
                            Case enCheckFileVersion.NextVersion
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Warning, BaseApp.GetStringFormat("Il file è stato generato da una versione successiva: alcune funzioni potrebbero non essere disponibili! {0}Fai click sul pulsante 'Dettagli' per maggiori informazioni.", Environment.NewLine))
                                ' Setting DumpContent also enables buDetail, through the property
                                ' setter.
                                DumpContent = BaseApp.GetStringFormat("Funzioni non disponibili: {0}{1}", Environment.NewLine, sVersion)
                        End Select

                        labProgresso.Text = BaseApp.GetString("Scegliere una raccolta dall'elenco per iniziare l'importazione.")
                    else
                        BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Questo file non contiene alcuna raccolta."))
                        labProgresso.Text = BaseApp.GetString("Scegli un file per iniziare l'importazione.")
                    End If

                    ' Shows the configured check-version text, if any, once a file passes the
                    ' version check, even when the file has no collections.
                    priShowMessage("CEM464.import:config.CheckVersion.Message")
                Else
                    BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Il formato o la versione del file non è valido."))
                End If
            Else
                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Non è stato possibile caricare il file."))
            ENd If

            ' The progress bar is reset after every preview, whether or not it succeeded.
            proProgresso.Value = 0

        Catch ex As Exception
            ' Any unexpected failure is reported in the CheckFile area, leaving the buttons
            ' disabled from the start of the method.
            BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Si è verificata un'eccezione non prevista."))
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imports the collection selected in grdPreview. It returns True when a row was selected, a
    ''' table and key were found, the user confirmed, and no exception occurred. A cancellation
    ''' during execution still returns True, so buOk_Click checks the Aborted state separately.
    ''' </summary>
    Private Function priImporta() As Boolean
        Dim bSuccess As Boolean = False
        Try
            Dim drSelect As DataRow = grdPreview.ObjectToDataRow
            If drSelect IsNot Nothing Then
                Dim sGruppoTematico As String = String.Empty
                Dim sTabella As String = String.Empty
                Dim sLocalizzazione As String = If(drSelect.IsNull("Localizzazione"), String.Empty, drSelect.Item("Localizzazione").ToString)
                Dim sTabellaDaImportare As String = If(drSelect.IsNull("Tabella"), String.Empty, drSelect.Item("Tabella").ToString)

                ' For schemas, every SC1/SC2 row is imported through the single "docFTVR.SCX" data
                ' object, and the key becomes the GUID. For example, "docFTVR.SC2:<guid>" splits
                ' on the colon into ["docFTVR.SC2", "<guid>"], and index 1 is taken.
                If sTabellaDaImportare.StartsWith("docFTVR.SC") Then
                    sTabella = "docFTVR.SCX"
                    sGruppoTematico = sTabellaDaImportare.Split({":"c}, StringSplitOptions.RemoveEmptyEntries)(1)
                Else
                    sTabella = sTabellaDaImportare
                    sGruppoTematico = If(drSelect.IsNull("GruppoTematico"), String.Empty, drSelect.Item("GruppoTematico").ToString)
                End If

                ' The confirmation dialog is the only one shown with Cancel. When no text is
                ' configured for its key, priShowMessage returns True and the import goes ahead
                ' without asking.
                If Not String.IsNullOrEmpty(sTabella) AndAlso _
                    Not String.IsNullOrEmpty(sGruppoTematico) AndAlso _
                    priShowMessage("CEM464.import:config.Execute.Message") Then

                    ' Sign collections first bring in the fraBLOB rows carried in the file,
                    ' through their own data object with no key filter. This runs only when such
                    ' rows exist and nothing has been cancelled.
                    If sTabella.ToLowerInvariant = "norcartello" AndAlso _
                        InternalCommand.dsExternal IsNot Nothing AndAlso _
                        InternalCommand.dsExternal.Tables.Contains("fraBLOB") AndAlso _
                        InternalCommand.dsExternal.Tables("fraBLOB").Rows.Count > 0 AndAlso _
                        Not InternalCommand.Canceled Then

                        Dim dofraBlob As IDataObject(Of DataSet) = factory.Create(Of DataSet)("fraBLOB")
                        InternalCommand.ChildTables.Clear()
                        InternalCommand.ChildTables.Add("fraBLOB")
                        InternalCommand.ChildTables.Add("Statistiche")
                        InternalCommand.KeyValue = Nothing
                        dofraBlob.Execute(DataSource, InternalCommand)
                    End If

                    ' Checked again because a feedback dialog during the fraBLOB step may have
                    ' cancelled the command.
                    If Not InternalCommand.Canceled Then
                        ' ChildTables is cleared so that the fraBLOB setup does not carry over
                        ' into the main import.
                        InternalCommand.ChildTables.Clear()

                        ' A schema is imported as one item keyed by its GUID, together with all
                        ' its dependent tables.
                        If sTabella = "docFTVR.SCX" Then
                            InternalCommand.KeyValue = System.Guid.Parse(sGruppoTematico)
                            InternalCommand.KeyType = enKeyType.Item
                            InternalCommand.ChildTables.Add("FascicoloTecnico")
                            InternalCommand.ChildTables.Add("docFTVR")
                            InternalCommand.ChildTables.Add("docFTVRScheda")
                            InternalCommand.ChildTables.Add("docFTVRSchedaAR")
                            InternalCommand.ChildTables.Add("docFTVRSchedaARCampo")
                            InternalCommand.ChildTables.Add("relARCampoCartello")
                            InternalCommand.ChildTables.Add("relARCampoNorma")
                            InternalCommand.ChildTables.Add("relARCampoPericolo")
                            InternalCommand.ChildTables.Add("relARCampoRequisito")
                        Else
                            InternalCommand.ChildTables.Add(sTabella)
                            ' Other collections are selected by a filter expression with single
                            ' quotes doubled. For example, group O'Neil gives " GruppoTematico =
                            ' 'O''Neil' ".
                            InternalCommand.KeyValue = String.Format(" GruppoTematico = '{0}' ", sGruppoTematico.Replace("'", "''"))
                        End If
                        ' Statistiche is appended in both branches, after the content tables.
                        InternalCommand.ChildTables.Add("Statistiche")
                        buOk.Enabled = False

                        ' The factory resolves the data object by the name in sTabella, either the
                        ' table name or "docFTVR.SCX".
                        Dim doImport As IDataObject(Of DataSet) = factory.Create(Of DataSet)(sTabella)
                        doImport.Execute(DataSource, InternalCommand)
                    End If

                    bSuccess = True
                End If
            End If
        Catch Ex As Exception
            BaseApp.Current.GlobalLogger.Append(Ex)
            bSuccess = False
        Finally
            ' The completion message appears only after a successful run. buOk is re-enabled
            ' whatever happened.
            If bSuccess Then
                priShowMessage("CEM464.import:config.Execute.Finally.Message")
            End If
            buOk.Enabled = True
        End Try
        Return bSuccess
    End Function

    ''' <summary>
    ''' Shows the text stored in the command's import configuration under sKey, read-only. It
    ''' returns True when there is no command or no text, so a missing setting never blocks.
    ''' Otherwise it returns True only when the dialog closes with OK.
    ''' </summary>
    Private Function priShowMessage(sKey As String) As Boolean
        Dim bSuccess As Boolean = True

        If InternalCommand IsNot Nothing Then
            Dim sConfig As String = InternalCommand.ImportConfig(sKey)

            If Not String.IsNullOrEmpty(sConfig) Then
                ' Cancel is offered only for the execute-confirmation key. For every other key the
                ' message is informational.
                Using frmMsg As New Framework.UI.frmMsgBoxExtraInfo With {.Info = sConfig, .ReadOnlyInfo = True, .CancelVisible = (sKey = "CEM464.import:config.Execute.Message")}
                    bSuccess = frmMsg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK
                End Using
            End If
        End If

        Return bSuccess
    End Function

    ''' <summary>
    ''' Writes the record pair and the user's decision as a debug line, for example "T1 'X' ---&gt;
    ''' T2 'Y' : &lt;choice&gt;". This happens only when the logger's minimal severity lets DBGInfo
    ''' through.
    ''' </summary>
    Private Sub priLogOverWrite(ByVal e As RequestUserFeedBackEventArgs)
        Try
            If BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGInfo Then
                ' Reads the "Table" and "CI" entries of both data objects. Any exception is
                ' discarded so the feedback flow continues unaffected.
                Dim sText As String = String.Format("{0} '{1}' ---> {2} '{3}' : {4}", e.ExternalData("Table").ToString, e.ExternalData("CI").ToString, e.DatabaseData("Table").ToString, e.DatabaseData("CI").ToString, e.UserFeedBack.ToString)
                BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.DBGInfo, sText)
            End If
        Catch Ex As Exception
        End Try
    End Sub

#End Region

#Region "Events"
    Private Sub frmImportRaccoltaGenerica_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The import-configuration button is shown only for the ALL or IMP system setting.
        buImportConfig.Visible = sSystemConfigValue = "ALL" Or sSystemConfigValue = "IMP"
        'IMPORTANTE: setto le colonne a mano, così non devo avere il DatasetDesigner in VS
        grdPreview.ColumnCheckVisible = False
        grdPreview.ColumnRadioVisible = True
        grdPreview.ColumnIconVisible = True        

        ' Grouping and sorting are enabled on the third column only when the saved layout loads.
        ' Its group key and title come from the two grdPreview_GroupKey functions.
        If grdPreview.LoadLayout("RACCOLTE.MAN", True) = True Then
            Dim oc As BrightIdeasSoftware.OLVColumn = grdPreview.AllColumns.Item(2)
            If oc IsNot Nothing Then
                oc.GroupKeyGetter = AddressOf grdPreview_GroupKeyGetter
                oc.GroupKeyToTitleConverter = AddressOf grdPreview_GroupKeyToTitleConverter
                oc.Sortable = True
                oc.Groupable = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The command is supplied from outside, so its handlers are removed here to stop it calling
    ''' into a closed form. The logger subscription and its delegates are released for the same
    ''' reason.
    ''' </summary>
    Private Sub frmImportRaccoltaGenerica_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If dsDataSource IsNot Nothing Then
            dsDataSource.Dispose()
            dsDataSource = Nothing
        End If

        RemoveHandler InternalCommand.ExceptionThrown, AddressOf command_ExceptionThrown
        RemoveHandler InternalCommand.OperationStateChanged, AddressOf command_OperationStateChanged
        RemoveHandler InternalCommand.RequestUserFeedBack, AddressOf command_RequestUserFeedBack
        RemoveHandler InternalCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
        RemoveHandler InternalCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged
        BaseApp.Current.GlobalLogger.UnSubscribe(Me)
        deleLogClearedDelegate = Nothing
        deleLogEventTriggeredDelegate = Nothing
    End Sub

    ''' <summary>
    ''' The first dialog filter selects the compressed format, and any other filter selects the
    ''' uncompressed one. The preview runs only when a file name was actually chosen.
    ''' </summary>
    Private Sub buBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buBrowse.Click
        If diaOpen.ShowDialog() = DialogResult.OK _
            AndAlso Not String.IsNullOrEmpty(diaOpen.FileName) Then
            txtFileName.Text = diaOpen.FileName
            If diaOpen.FilterIndex = 1 Then
                InternalCommand.isCompress = True
            Else
                InternalCommand.isCompress = False
            End If
            priPreview()
        End If
    End Sub

    ''' <summary>
    ''' The success event 2701 is raised only when priImporta returned True and the operation was
    ''' not aborted, whether by the user, a feedback dialog or an exception.
    ''' </summary>
    Private Sub buOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buOk.Click
        Dim bCheck As Boolean = priImporta()

        If InternalCommand.OperationState <> enImpExpOperationState.Aborted Then
            If bCheck AndAlso _
                BaseApp.Current.EventMan.Generate(2701) Then
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes effect only while data is being processed. It then both flags the command as cancelled
    ''' and sets the Aborted state.
    ''' </summary>
    Private Sub buCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buCancel.Click
        If InternalCommand.OperationState = enImpExpOperationState.ProcessingData Then
            InternalCommand.Canceled = True
            InternalCommand.OperationState = enImpExpOperationState.Aborted
        End If
    End Sub

    Private Sub buHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buHelp.Click
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

    Private Sub grdPreview_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grdPreview.SelectedIndexChanged
        ' OK follows the selection: SelectedIndex -1 means no row is selected.
        buOk.Enabled = grdPreview.SelectedIndex <> -1
    End Sub

    ''' <summary>
    ''' Turns the raw Tabella value into its localized label. Schema values are matched by prefix
    ''' because they end with a GUID.
    ''' </summary>
    Private Sub grdPreview_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs) Handles grdPreview.CustomAspectToStringConverting
        If e.Value IsNot Nothing Then
            Select Case e.Value.ToString
                Case "norPericolo"
                    e.Format = BaseApp.GetString("Pericoli")
                Case "norCartello"
                    e.Format = BaseApp.GetString("Cartelli")
                Case Else
                    If e.Value.ToString.StartsWith("docFTVR.SC1") Then
                        e.Format = BaseApp.GetString("Schema (per requisito)")
                    ElseIf e.Value.ToString.StartsWith("docFTVR.SC2") Then
                        e.Format = BaseApp.GetString("Schema (per pericolo)")
                    Else
                        e.Format = BaseApp.GetString("<sconosciuto>")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Collapses schema rows to their type prefix so that, for example, every SC1 schema falls into
    ''' one group. It returns an empty key when the row cannot be read.
    ''' </summary>
    Private Function grdPreview_GroupKeyGetter(rowObject As Object) As Object
        Try
            Dim ndrTmp As DataRow = grdPreview.ObjectToDataRow(rowObject)
            If ndrTmp IsNot Nothing Then
                Dim sTabella As String = ndrTmp.Item("Tabella").ToString
                If sTabella.StartsWith("docFTVR.SC1") Then
                    Return "docFTVR.SC1"
                ElseIf sTabella.StartsWith("docFTVR.SC2") Then
                    Return "docFTVR.SC2"
                Else
                    Return sTabella
                End If
            End If
        Catch Ex As Exception
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Produces the group title from the key, using the same labels as the cell text converter,
    ''' with "&lt;sconosciuto&gt;" for null, unmatched or failing keys.
    ''' </summary>
    Private Function grdPreview_GroupKeyToTitleConverter(groupKey As Object) As String
        Try
            If groupKey IsNot Nothing Then
                Select Case groupKey.ToString
                    Case "norPericolo"
                        Return BaseApp.GetString("Pericoli")
                    Case "norCartello"
                        Return BaseApp.GetString("Cartelli")
                    Case Else
                        If groupKey.ToString.StartsWith("docFTVR.SC1") Then
                            Return BaseApp.GetString("Schema (per requisito)")
                        ElseIf groupKey.ToString.StartsWith("docFTVR.SC2") Then
                            Return BaseApp.GetString("Schema (per pericolo)")
                        Else
                            Return BaseApp.GetString("<sconosciuto>")
                        End If
                End Select
            Else
                Return BaseApp.GetString("<sconosciuto>")
            End If
        Catch Ex As Exception
            Return BaseApp.GetString("<sconosciuto>")
        End Try
    End Function

    ''' <summary>
    ''' The image indices follow the order in which the constructor adds images to il16: 0 hazards,
    ''' 1 signs, 2 SC1, 3 SC2. -1 shows no icon.
    ''' </summary>
    Private Sub grdPreview_ImageGetting(sender As Object, e As DataListViewValueCancelEventArgs) Handles grdPreview.ImageGetting
        Try
            Dim ndrTmp As DataRow = grdPreview.ObjectToDataRow(e.RowObject)
            Dim sTabella As String = If(ndrTmp Is Nothing, String.Empty, ndrTmp.Item("Tabella").ToString)

            Select Case sTabella
                Case "norPericolo"
                    e.Value = 0
                Case "norCartello"
                    e.Value = 1
                Case Else
                    If sTabella.StartsWith("docFTVR.SC1") Then
                        e.Value = 2
                    ElseIf sTabella.StartsWith("docFTVR.SC2") Then
                        e.Value = 3
                    Else
                        e.Value = -1
                    End If
            End Select
        Catch ex As Exception
            e.Value = -1
        End Try
    End Sub

    ''' <summary>
    ''' The simulation flag is kept on the command itself, so the Completed handler reports a
    ''' simulation, and the button caption and warning label follow it.
    ''' </summary>
    Private Sub cheSimulation_CheckedChanged(sender As Object, e As EventArgs) Handles cheSimulation.CheckedChanged
        InternalCommand.IsSimulation = cheSimulation.Checked
        labAvvisoSimulato.Visible = InternalCommand.IsSimulation
        If InternalCommand.IsSimulation Then
            buOk.Text = BaseApp.GetString("&Simula")
        Else
            buOk.Text = BaseApp.GetString("&Importa")
        End If
    End Sub

    ''' <summary>
    ''' Builds the configuration picker from two sources. The command's global keys come from
    ''' ImportConfig("*") as a comma-separated list. The user's saved rows come from those whose
    ''' Dato matches export:config or import:config.
    ''' </summary>
    Private Sub buImportConfig_Click(sender As Object, e As EventArgs) Handles buImportConfig.Click
        If InternalCommand IsNot Nothing Then
            Dim sConfigKeys As String = InternalCommand.ImportConfig("*")
            Dim frmSelectConfig As New frmSubExpImpAboutConfig()
            frmSelectConfig.SetUnCheckAsStringEmpty = True
            frmSelectConfig.Text = buImportConfig.Text
            frmSelectConfig.TitleWin = String.Format(frmSelectConfig.TitleWin, buImportConfig.Text, BaseApp.GetString("Importare").ToLower, BaseApp.GetString("Importati da").ToLower)

            If Not String.IsNullOrEmpty(sConfigKeys) Then
                ' Empty keys and keys with no value are skipped, so only populated settings are
                ' offered.
                For Each sKey As String In sConfigKeys.Split(",")
                    If Not String.IsNullOrEmpty(sKey) Then
                        Dim sValue As String = InternalCommand.ImportConfig(sKey)

                        If Not String.IsNullOrEmpty(sValue) Then
                            frmSelectConfig.GlobalScope.Add(sKey, sValue)
                        End If
                    End If
                Next
            End If

            Dim sFilter As String = " Dato LIKE '%export:config%' OR Dato LIKE '%import:config%' "
            Dim oCfg() As DataRow = clUtente.CurrentUser.EsportaConfigurazione(sFilter, DataViewRowState.None)

            If oCfg IsNot Nothing AndAlso oCfg.Length > 0 Then
                For Each dr As DataRow In oCfg
                    Dim sKey As String = If(dr.IsNull("Dato"), String.Empty, dr.Item("Dato").ToString.Trim)
                    Dim sValue As String = If(dr.IsNull("Valore"), String.Empty, dr.Item("Valore").ToString.Trim)

                    If Not String.IsNullOrEmpty(sKey) AndAlso _
                        Not String.IsNullOrEmpty(sValue) Then
                        frmSelectConfig.UserScope.Add(sKey, sValue)
                    End If
                Next
            End If

            ' Only when the picker closes with OK is each selected key written back into the
            ' command's configuration, which priShowMessage reads later.
            If frmSelectConfig.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim oSelectKey As Dictionary(Of String, String) = frmSelectConfig.SelectedScope

                For Each oRow As KeyValuePair(Of String, String) In oSelectKey
                    InternalCommand.ImportConfig(oRow.Key) = oRow.Value
                Next
            End If
            frmSelectConfig.Dispose()
        End If
    End Sub

    Private Sub buDetail_Click(sender As Object, e As EventArgs) Handles buDetail.Click
        ' Shows the accumulated dump, which priPreview may have replaced with the
        ' unavailable-function list. buDetail is enabled only when the dump is non-empty.
        If Not String.IsNullOrEmpty(DumpContent) Then
            Dim frmView As New Framework.UI.frmMsgBoxExtraInfo With {.Info = DumpContent, .ReadOnlyInfo = True, .CancelVisible = False}
            frmView.ShowDialog()
            frmView.Dispose()
        End If
    End Sub
#End Region

#Region "Constructors"
    ''' <summary>
    ''' All runtime setup is skipped in design mode. The logger delegates are assigned before
    ''' Subscribe so the logger receives them ready, and the command's handlers are attached before
    ''' any file can be chosen.
    ''' </summary>
    Public Sub New(refCommand As DataObjectCommandImpExp)
        InitializeComponent()
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If
            Me.deleLogClearedDelegate = AddressOf priLogCleared
            Me.deleLogEventTriggeredDelegate = AddressOf priLogEventTriggered
            BaseApp.Current.GlobalLogger.Subscribe(Me)
            Me.sSystemConfigValue = If(Not String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")), clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config"), clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config"))

            cmdInternalCommand = refCommand
            AddHandler InternalCommand.ExceptionThrown, AddressOf command_ExceptionThrown
            AddHandler InternalCommand.OperationStateChanged, AddressOf command_OperationStateChanged
            AddHandler InternalCommand.RequestUserFeedBack, AddressOf command_RequestUserFeedBack
            AddHandler InternalCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
            AddHandler InternalCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged
            ' Compressed mode is set to match FilterIndex 1, the filter the open dialog starts on.
            InternalCommand.isCompress = True

            ' The order of these four images fixes the indices used in grdPreview_ImageGetting.
            il16 = New ImageList()
            il16.ImageSize = New System.Drawing.Size(16, 16)
            il16.ColorDepth = ColorDepth.Depth32Bit
            ImagelistFixed.AddFromImage(absIconManager.Current.GetSingleResourceImage("Per", enIconSize.Size16x16), il16)
            ImagelistFixed.AddFromImage(absIconManager.Current.GetSingleResourceImage("Ca1", enIconSize.Size16x16), il16)
            ImagelistFixed.AddFromImage(absIconManager.Current.GetSingleResourceImage("FTVRSC1ZZZ", enIconSize.Size16x16), il16)
            ImagelistFixed.AddFromImage(absIconManager.Current.GetSingleResourceImage("FTVRSC2ZZZ", enIconSize.Size16x16), il16)
            grdPreview.SmallImageList = il16
            grdPreview.AllowWordWrap = False
            hlpProv.HelpNamespace = BaseApp.HelpFile
            diaOpen.Filter = BaseApp.Current.GetDialogFilter("IMPCAR")
            sStatus = BaseApp.GetString("Importazione elementi in corso ({0}%)...")
            diaOpen.FilterIndex = 1
            diaOpen.AddExtension = True
            diaOpen.FileName = String.Empty
            picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)

            ' The factory is left as is when it has already been set.
            If factory Is Nothing Then
                factory = New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
            End If
        End If
    End Sub
#End Region

#Region "IAppWinStyle"
    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            ' The title panel is the only control handed to the theme as a title control.
            Return {panTitolo}
        End Get
    End Property

#End Region

#Region "IGlobalLoggerExtendedListener..."
    ''' <summary>
    ''' Assigned in the constructor and reset to Nothing on FormClosed.
    ''' </summary>
    Private deleLogClearedDelegate As EventHandler(Of EventArgs(Of String)) = Nothing
    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing

    Public ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
        Get
            Return deleLogClearedDelegate
        End Get
    End Property

    Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
        Get
            ' The form accepts exactly the severities the global logger itself keeps.
            Return BaseApp.Current.GlobalLogger.MinimalSeverity
        End Get
    End Property

    Public ReadOnly Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
        Get
            ' Semicolon-separated areas, matching the two area names used in every AppendLine and
            ' Clear call of this form.
            Return "Import;CheckFile"
        End Get
    End Property

    Public ReadOnly Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
        Get
            Return deleLogEventTriggeredDelegate
        End Get
    End Property

#End Region

#Region "IGlobalLoggerDumper..."
    Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
        Get
            ' Combines the areas with the severity name, for example "Import;CheckFile - Info".
            Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
        End Get
    End Property

    Private sDumpContent As String = String.Empty

    ''' <summary>
    ''' The setter enables buDetail whenever the content is not empty, so any assignment keeps the
    ''' button in step with the text.
    ''' </summary>
    Public Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
        Get
            Return sDumpContent
        End Get
        Protected Set(value As String)
            sDumpContent = value
            buDetail.Enabled = Not String.IsNullOrEmpty(sDumpContent)
        End Set
    End Property

    ''' <summary>
    ''' Clearing either area empties the whole dump, but only that area's label.
    ''' </summary>
    Private Sub priLogCleared(sender As Object, e As EventArgs(Of String))
        DumpContent = String.Empty
        If e.Value = "CheckFile" Then
            labFileError.Text = String.Empty
        ElseIf e.Value = "Import" Then
            labProgresso.Text = String.Empty
        End If
    End Sub

    Private Sub priLogEventTriggered(sender As Object, e As ExtendedLogEventArgs)
        ' Every event is added to the dump whatever its severity, while only Info and above update
        ' the labels.
        DumpContent &= e.Text

        If e.Severity >= enGlobalLoggerSeverity.Info Then
            Application.DoEvents()
            ' Only the first non-empty line is shown. For example, "A" followed by a new line and
            ' "B" displays "A".
            Dim sLinee As String() = e.Text.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)

            If sLinee IsNot Nothing AndAlso _
                sLinee.Length > 0 Then
                ' CheckFile events also set the severity icon next to the file label, while Import
                ' events only change the progress text.
                If e.TargetArea = "CheckFile" Then
                    picFileError.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)
                    labFileError.Text = sLinee(0)
                ElseIf e.TargetArea = "Import" Then
                    labProgresso.Text = sLinee(0)
                End If
            End If

            Application.DoEvents()
        End If
    End Sub
#End Region
End Class
End Namespace
