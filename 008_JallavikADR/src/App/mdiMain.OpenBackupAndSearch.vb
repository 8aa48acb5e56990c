' Code behind the main MDI window: it opens document forms and archive managers, backs up and
' restores the database, exports and imports table data as XML, holds the working company, and
' runs the search box. Search turns the text and the checked menu options into a filter mode and
' passes it to ManageDocuments, which picks the manager that OpenManager opens. Login sets the
' working company through AziendaLavoro. That company is stored in My.Settings, and
' ManageDocuments reads it back as its default. The data methods share the comSaveDB and comOpenDB
' dialogs, and they report every outcome through the application's EventMan and GlobalLogger.
Imports Jallavik.ADR.Core
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Datasets.adrfuDataSetTableAdapters
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Wasabi

Namespace App
Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form

    Implements Framework.Core.Log.IGlobalLoggerExtendedListener


#Region " Componenti Windows Form "

#End Region

#Region " Metodi / Funzioni "

    ''' <summary>
    ''' Opens the form registered as "DocRicerca" for the given identifier through the shared
    ''' FormManager. An empty Guid is ignored: nothing opens and no message is shown.
    ''' </summary>
    Public Sub OpenRicerca(ByVal gGUID As Guid)
        If gGUID <> Guid.Empty Then
            Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DocRicerca", gGUID))
        End If
    End Sub

    ''' <summary>
    ''' Shorter overload that passes the working company last stored by AziendaLavoro in
    ''' My.Settings.
    ''' </summary>
    Public Sub ManageDocuments(ByVal byFilterFlags As Core.UI.enFilterMode, ByVal sFilterText As String)
        ManageDocuments(byFilterFlags, sFilterText, My.Settings.AziendaCorrenteGUID, My.Settings.AziendaCorrenteCI)
    End Sub
    ''' <summary>
    ''' Maps a filter mode to an archive manager opened through OpenManager. Select Case tests for
    ''' equality, so a combined flag value built by Search that matches none of the listed members
    ''' opens the general "Doc" manager through Case Else.
    ''' </summary>
    Public Sub ManageDocuments(ByVal byFilterFlags As Core.UI.enFilterMode, _
                               ByVal sFilterText As String, _
                               ByVal gGUIDAzienda As Guid, _
                               ByVal sCIAzienda As String)

        ' An empty Guid or company code falls back to the values saved in My.Settings, the same
        ' ones the shorter overload passes.
        If gGUIDAzienda = Guid.Empty Then
            gGUIDAzienda = My.Settings.AziendaCorrenteGUID
        End If
        If sCIAzienda = String.Empty Then
            sCIAzienda = My.Settings.AziendaCorrenteCI
        End If
        ' The archive manager of the documents of the filter's kind (the object names of the archive panel's manager).
        Select Case byFilterFlags
            Case Core.UI.enFilterMode.TremcardsRifiuto : OpenManager("docScheda.CALVIVAN")
            Case Core.UI.enFilterMode.TremcardsMateria : OpenManager("docScheda.ONU")
            Case Core.UI.enFilterMode.Classificazioni : OpenManager("DocRicerca")
            Case Core.UI.enFilterMode.CalcoliEsenzione : OpenManager("DocEsenzione")
            Case Core.UI.enFilterMode.Cestino : OpenManager("Doc.DEL")
            Case Else : OpenManager("Doc")
        End Select
    End Sub

    ''' <summary>
    ''' Opens the "Etichetta" form. Its identifier comes from CreateGuid applied to the fixed form
    ''' name, not from a record.
    ''' </summary>
    Public Sub OpenETI()
        Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("Etichetta", Global.Jallavik.Framework.Core.StringExtensions.CreateGuid("Etichetta")))
    End Sub

    ''' <summary>
    ''' Opens the "RSS" form with the address in the parameter dictionary under the key "URL". It
    ''' returns the Boolean first element of the tuple that OpenDOC gives back.
    ''' </summary>
    Public Function OpenRSS(ByVal sURL As String) As Boolean
        Return Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("RSS", Global.Jallavik.Framework.Core.StringExtensions.CreateGuid("RSS"), New Dictionary(Of String, Object) From {{"URL", sURL}})).Item1
    End Function

    ''' <summary>
    ''' The company address book is the "Azienda" manager, opened by the same OpenManager path that
    ''' ManageDocuments uses.
    ''' </summary>
    Public Sub OpenRubrica()
        OpenManager("Azienda")
    End Sub

    ''' <summary>
    ''' Shows the login dialog modally after minimizing the home form. The chosen company becomes
    ''' the working one only when the dialog reports ButtonClicked; otherwise the current selection
    ''' is left as it was. The Using block disposes the dialog on every path.
    ''' </summary>
    Public Sub Login()
        Using frm As New frmLogin
        priRiduciHome()
        frm.ShowDialog(Me)

        If frm.ButtonClicked Then
            AziendaLavoro(frm.AziendaGUID, frm.AziendaCI)
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Backup del database corrente.
    ''' </summary>
    Public Function BackupDB(ByVal sNomeFile As String) As Boolean
        ' Returns True whenever no exception escapes, even when the user declines the warning,
        ' cancels the save dialog, or the backup call reports False. Only an exception gives
        ' False, after the exception is logged and the BackupDB_Warning event is shown with its
        ' message.
        Try
            Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmChildBackupDB_Warning)
            ' Only a Yes answer goes on. Every open MDI child is closed before any file is chosen
            ' or written.
            If Framework.App.BaseApp.Current.EventMan.Display = Framework.Core.Log.enMsgBoxResult.Yes Then
                For Each frm As System.Windows.Forms.Form In MdiChildren
                    frm.Close()
                Next

                Dim sPathResult As DialogResult
                ' With no file name, the user picks one in comSaveDB, which is filled in with the
                ' default temporary file name. A name that is passed in skips the dialog and
                ' counts as confirmed.
                If sNomeFile = String.Empty Then
                    comSaveDB.FileName = Framework.App.TempFiles.GetDefaultFileName
                    comSaveDB.InitialDirectory = sNomeFile
                    sPathResult = comSaveDB.ShowDialog
                    sNomeFile = comSaveDB.FileName
                Else
                    sPathResult = DialogResult.OK
                End If
                ' A cancelled dialog or an empty name ends here with no message. The info message
                ' appears only when DeprecatedBackupDatabase returns True.
                If sPathResult = DialogResult.OK AndAlso Not String.IsNullOrEmpty(sNomeFile) Then
                    Dim db As New clRANU
                    If db.DeprecatedBackupDatabase(sNomeFile) Then
                        Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.BackupDB_Info)
                        Framework.App.BaseApp.Current.EventMan.Display()
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.BackupDB_Warning, ex.Message)
            Framework.App.BaseApp.Current.EventMan.Display()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Default del backup del database corrente.
    ''' </summary>
    Public Function BackupDB() As Boolean
        ' Overload with no parameters; the empty name makes BackupDB always ask for the
        ' destination file.
        Return BackupDB(String.Empty)
    End Function

    ''' <summary>
    ''' Writes the fraVersione, fraBLOB, Azienda, docRicerca, docEsenzione and docScheda tables into
    ''' one XML file. Returns True only when a file was chosen and written. Cancelling raises the
    ''' NothingAlreadyExported warning. An exception is logged and reported together with the path,
    ''' and the Finally block raises the export OK event only on success.
    ''' </summary>
    Public Function ExportData() As Boolean
        Dim boResult As Boolean = False
        Dim sFilePath As String = String.Empty
        Try
            Dim boAnnulla As Boolean = False

            ' The default name is built from the first three characters of ProductInternalCode,
            ' with the XML extension. A code shorter than three characters makes Substring throw,
            ' and the Catch then reports it as an export warning.
            comSaveDB.FileName = Framework.App.TempFiles.GetDefaultFileName(Framework.App.BaseApp.Current.ProductInternalCode.Substring(0, 3), "XML")
            comSaveDB.Filter = Framework.App.BaseApp.Current.GetDialogFilter("XML")
            If comSaveDB.ShowDialog = DialogResult.OK Then
                sFilePath = comSaveDB.FileName
                If Not String.IsNullOrEmpty(sFilePath) Then
                    ' Each adapter fills its whole table, so the file holds every row and not a
                    ' filtered set. The schema is written along with the data, which lets
                    ' ImportData read the GUID column back as a Guid.
                    Dim Ds As New Datasets.adrfuDataSet

                    Using da As New fraVersioneTableAdapter
                        da.Fill(Ds.fraVersione)
                    End Using
                    Using da As New fraBLOBTableAdapter
                        da.Fill(Ds.fraBLOB)
                    End Using
                    Using da As New AziendaTableAdapter
                        da.Fill(Ds.Azienda)
                    End Using
                    Using da As New docRicercaTableAdapter
                        da.Fill(Ds.docRicerca)
                    End Using
                    Using da As New docEsenzioneTableAdapter
                        da.Fill(Ds.docEsenzione)
                    End Using
                    Using da As New docSchedaTableAdapter
                        da.Fill(Ds.docScheda)
                    End Using

                    ' Esportazione dei dati contenuti nei DataSet tabellari
                    ' in un documento XML
                    Ds.WriteXml(sFilePath, XmlWriteMode.WriteSchema)
                Else
                    boAnnulla = True
                End If
            Else
                boAnnulla = True
            End If

            ' An empty file name is handled the same way as a cancelled dialog.
            If boAnnulla Then
                boResult = False
                ' già esportate
                Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmChildData_Export_NothingAlreadyExported_Warning)
            Else
                boResult = True
            End If
        Catch ex As Exception
            boResult = False
            ' Errore generico
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmChildData_Export_Warning, ex, New String() {sFilePath})
        Finally
            ' Runs after the try body and after the Catch alike. boResult is True only when the
            ' try body finished with a file written, so the OK event is never raised after a
            ' failure or a cancel.
            If boResult Then
                Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmChildData_Export_OK, New String() {sFilePath})
            End If
        End Try

        Return boResult
    End Function

    ''' <summary>
    ''' Restore del database scelto ed apertura.
    ''' </summary>
    Public Sub RestoreDB()
        ' Uses the same confirmation and the same closing of MDI children as BackupDB. The chosen
        ' file goes to DeprecatedRestoreDatabase, and the info message shows only when that call
        ' returns True. An exception is logged and its message is shown through event 1509.
        ' Cancelling at any step ends silently.
        Try
            Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmChildBackupDB_Warning)
            If Framework.App.BaseApp.Current.EventMan.Display = Framework.Core.Log.enMsgBoxResult.Yes Then
                For Each frm As System.Windows.Forms.Form In MdiChildren
                    frm.Close()
                Next

                If comOpenDB.ShowDialog = DialogResult.OK Then
                    Dim sFilePath As String = comOpenDB.FileName
                    If Not String.IsNullOrEmpty(sFilePath) Then
                        Dim db As New clRANU
                        If db.DeprecatedRestoreDatabase(sFilePath) Then
                            Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.RestoreDB_Info)
                            Framework.App.BaseApp.Current.EventMan.Display()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Framework.App.BaseApp.Current.EventMan.Generate(1509, ex.Message)
            Framework.App.BaseApp.Current.EventMan.Display()
        End Try
    End Sub

    ''' <summary>
    ''' Reads an XML file like the one ExportData writes and merges five tables into the database
    ''' row by row, matching rows by their GUID column. The answer to frmImpRannu_Where sets the
    ''' mode: Cancel aborts, No asks before each existing row is overwritten, and any other answer
    ''' overwrites without asking. Returns True only when the import reached the save step with
    ''' nothing cancelled.
    ''' </summary>
    Public Function ImportData() As Boolean
        Dim boResult As Boolean = False
        Dim sFilePath As String = String.Empty
        Try
            Dim boAnnulla As Boolean = False

            comOpenDB.Filter = Framework.App.BaseApp.Current.GetDialogFilter("XML")
            If comOpenDB.ShowDialog = DialogResult.OK Then
                sFilePath = comOpenDB.FileName
                If Not String.IsNullOrEmpty(sFilePath) Then
                    ' byResult starts at No. If the event is not generated, the import therefore
                    ' falls back to asking about each existing row.
                    Dim byResult As Framework.Core.Log.enMsgBoxResult = Framework.Core.Log.enMsgBoxResult.No
                    If Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmImpRannu_Where) Then
                        byResult = Framework.App.BaseApp.Current.EventMan.Display
                    End If

                    boAnnulla = (byResult = Framework.Core.Log.enMsgBoxResult.Cancel)
                    If Not boAnnulla Then
                        ' Only these five tables are read from the file. fraVersione, although
                        ' exported, is skipped, as is any other table the file contains.
                        Dim lsTables As New List(Of String)(New String() {"fraBLOB", _
                                                                          "Azienda", _
                                                                          "docRicerca", _
                                                                          "docEsenzione", _
                                                                          "docScheda"})
                        Dim Ds As New Datasets.adrfuDataSet
                        Dim DsXML As New DataSet

                        ' DTDs are prohibited and no resolver is set, so a file that carries a DTD
                        ' makes the reader throw. That exception ends up in the Catch and is
                        ' reported as frmImpRannu_Warning with the path.
                        Dim xmlSettings As New System.Xml.XmlReaderSettings
                        xmlSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                        xmlSettings.XmlResolver = Nothing
                        Using xrImport As System.Xml.XmlReader = System.Xml.XmlReader.Create(sFilePath, xmlSettings)
                            DsXML.ReadXml(xrImport)
                        End Using
                        ' A table missing from the file, or one without a GUID column, is skipped
                        ' without any message.
                        For Each sTableName As String In lsTables
                            If DsXML.Tables.Contains(sTableName) AndAlso DsXML.Tables(sTableName).Columns.Contains("GUID") Then
                                Dim dtCorr As DataTable = DsXML.Tables(sTableName)
                                For Each drCorr As DataRow In dtCorr.Rows
                                    ' The cast works when the column is typed Guid, as it is with
                                    ' the schema ExportData writes. A file without a schema yields
                                    ' strings, the cast throws, and the import ends before
                                    ' anything is saved.
                                    Dim gGUID As Guid = CType(drCorr.Item("GUID"), Guid)
                                    ' Fallback description for the overwrite prompt, used when the
                                    ' existing row has no name or code value.
                                    Dim sDesc As String = Framework.App.BaseApp.GetString("<senzanome>")
                                    Dim drTarget As DataRow = Nothing
                                    Select Case sTableName
                                        Case "fraBLOB"
                                            ' With ClearBeforeFill set to False, FillByGUID
                                            ' appends the database row, if there is one, to the
                                            ' rows already loaded. Ds therefore collects every
                                            ' matched row until the save step, and FindByGUID then
                                            ' looks the row up by key. A GUID not found in the
                                            ' database gets a new, detached row; the other four
                                            ' cases follow the same pattern.
                                            Using da As New fraBLOBTableAdapter
                                                da.ClearBeforeFill = False
                                                da.FillByGUID(Ds.fraBLOB, gGUID)
                                            End Using
                                            drTarget = Ds.fraBLOB.FindByGUID(gGUID)
                                            If drTarget Is Nothing Then
                                                drTarget = Ds.fraBLOB.NewfraBLOBRow
                                            Else
                                                If Not drTarget.IsNull("DS") Then
                                                    sDesc = "'" & drTarget.Item("DS").ToString & "'"
                                                End If
                                            End If
                                        Case "Azienda"
                                            Using da As New AziendaTableAdapter
                                                da.ClearBeforeFill = False
                                                da.FillByGUID(Ds.Azienda, gGUID)
                                            End Using
                                            drTarget = Ds.Azienda.FindByGUID(gGUID)
                                            If drTarget Is Nothing Then
                                                drTarget = Ds.Azienda.NewAziendaRow
                                            Else
                                                If Not drTarget.IsNull("RagioneSociale") Then
                                                    sDesc = Framework.App.BaseApp.GetStringFormat("l'azienda '{0}'", _
                                                                                                  drTarget.Item("RagioneSociale").ToString)
                                                End If
                                            End If
                                        Case "docRicerca"
                                            Using da As New docRicercaTableAdapter
                                                da.ClearBeforeFill = False
                                                da.FillByGUID(Ds.docRicerca, gGUID)
                                            End Using
                                            drTarget = Ds.docRicerca.FindByGUID(gGUID)
                                            If drTarget Is Nothing Then
                                                drTarget = Ds.docRicerca.NewdocRicercaRow
                                            Else
                                                If Not drTarget.IsNull("CI") Then
                                                    sDesc = Framework.App.BaseApp.GetStringFormat("la classificazione '{0}'", _
                                                                                                  drTarget.Item("CI").ToString)
                                                End If
                                            End If
                                        Case "docEsenzione"
                                            Using da As New docEsenzioneTableAdapter
                                                da.ClearBeforeFill = False
                                                da.FillByGUID(Ds.docEsenzione, gGUID)
                                            End Using
                                            drTarget = Ds.docEsenzione.FindByGUID(gGUID)
                                            If drTarget Is Nothing Then
                                                drTarget = Ds.docEsenzione.NewdocEsenzioneRow
                                            Else
                                                If Not drTarget.IsNull("CI") Then
                                                    sDesc = Framework.App.BaseApp.GetStringFormat("il calcolo esenzione '{0}'", _
                                                                                                  drTarget.Item("CI").ToString)
                                                End If
                                            End If
                                        Case "docScheda"
                                            Using da As New docSchedaTableAdapter
                                                da.ClearBeforeFill = False
                                                da.FillByGUID(Ds.docScheda, gGUID)
                                            End Using
                                            drTarget = Ds.docScheda.FindByGUID(gGUID)
                                            If drTarget Is Nothing Then
                                                drTarget = Ds.docScheda.NewdocSchedaRow
                                            Else
                                                If Not drTarget.IsNull("CI") Then
                                                    sDesc = Framework.App.BaseApp.GetStringFormat("il documento '{0}'", _
                                                                                                  drTarget.Item("CI").ToString)
                                                End If
                                            End If
                                    End Select
                                    ' A detached row is new and is imported without asking. An
                                    ' existing row asks first, but only in No mode. Yes imports
                                    ' the row, No skips it, and Cancel sets boAnnulla and leaves
                                    ' the row loop. If the prompt event is not generated, the row
                                    ' is skipped. Example: a GUID that appears twice in the file
                                    ' finds the row added the first time, since that row is Added
                                    ' and not detached. In No mode the user is asked again, and
                                    ' the second copy overwrites the first.
                                    Dim boMustImport As Boolean = (drTarget IsNot Nothing)
                                    If boMustImport AndAlso drTarget.RowState <> DataRowState.Detached AndAlso _
                                        byResult = Framework.Core.Log.enMsgBoxResult.No Then
                                        Dim byOverrideResult As Framework.Core.Log.enMsgBoxResult = Framework.Core.Log.enMsgBoxResult.No
                                        If Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmImpRannu_Override, _
                                                                                           New String() {sDesc}) Then
                                            byOverrideResult = Framework.App.BaseApp.Current.EventMan.Display
                                        End If
                                        boMustImport = (byOverrideResult = Framework.Core.Log.enMsgBoxResult.Yes)
                                        boAnnulla = (byOverrideResult = Framework.Core.Log.enMsgBoxResult.Cancel)
                                        If boAnnulla Then Exit For
                                    End If
                                    If boMustImport Then
                                        ' Columns are walked from the typed table. Columns that
                                        ' exist only in the file are ignored, and columns absent
                                        ' from the file keep their current or default value. A
                                        ' null from the file becomes DBNull where the column
                                        ' allows it; otherwise it becomes an empty string for
                                        ' String columns and 0 for the rest.
                                        Dim dtXML As DataTable = Ds.Tables(sTableName)
                                        For Each dcCorr As DataColumn In dtXML.Columns
                                            Dim sColName As String = dcCorr.ColumnName
                                            If dtCorr.Columns.Contains(sColName) Then
                                                If Not drCorr.IsNull(sColName) Then
                                                    drTarget(sColName) = drCorr(sColName)
                                                Else
                                                    If dcCorr.AllowDBNull Then
                                                        drTarget(sColName) = DBNull.Value
                                                    Else
                                                        If dcCorr.DataType Is GetType(String) Then
                                                            drTarget(sColName) = String.Empty
                                                        Else
                                                            drTarget(sColName) = 0
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next
                                        ' A new row joins its table only after all its columns are
                                        ' set, so it enters in the Added state.
                                        If drTarget.RowState = DataRowState.Detached Then
                                            drTarget.Table.Rows.Add(drTarget)
                                        End If
                                    End If
                                Next
                            End If
                            ' After a Cancel in the row loop, this also leaves the table loop. The
                            ' save step below is then skipped, so nothing from the file reaches
                            ' the database.
                            If boAnnulla Then Exit For
                        Next

                        ' Only Added and modified rows are sent, one table at a time, from fraBLOB
                        ' through docScheda. The two docEsenzione calls store rows with an empty
                        ' GUIDP_Testata before the rows that fill that column in.
                        If Not boAnnulla Then
                            Dim iRowAffected As Integer = 0
                            Using da As New fraBLOBTableAdapter
                                iRowAffected = da.Update(Ds.fraBLOB.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            End Using
                            Using da As New Datasets.adrfuDataSetTableAdapters.AziendaTableAdapter
                                iRowAffected += da.Update(Ds.Azienda.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            End Using
                            Using da As New Datasets.adrfuDataSetTableAdapters.docRicercaTableAdapter
                                iRowAffected += da.Update(Ds.docRicerca.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            End Using
                            Using da As New Datasets.adrfuDataSetTableAdapters.docEsenzioneTableAdapter
                                iRowAffected += da.Update(Ds.docEsenzione.Select("GUIDP_Testata is null", Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                                iRowAffected += da.Update(Ds.docEsenzione.Select("GUIDP_Testata is not null", Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            End Using
                            Using da As New Datasets.adrfuDataSetTableAdapters.docSchedaTableAdapter
                                iRowAffected += da.Update(Ds.docScheda.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            End Using
                        End If
                    End If
                Else
                    boAnnulla = True
                End If
            Else
                boAnnulla = True
            End If

            ' A Cancel at any point ends here with frmImpRannu_Cancel and False. That covers the
            ' file dialog, an empty name, the first question, and an overwrite prompt.
            If boAnnulla Then
                boResult = False
                ' già importate
                Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmImpRannu_Cancel)
            Else
                boResult = True
            End If
        Catch ex As Exception
            boResult = False
            ' Errore generico
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmImpRannu_Warning, ex, New String() {sFilePath})
        Finally
            ' Runs after success and after the Catch alike, but raises the OK event only when
            ' boResult stayed True.
            If boResult Then
                Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.frmImpRannu_OK)
            End If
        End Try

        Return boResult
    End Function

    ''' <summary>
    ''' Azienda di lavoro
    ''' </summary>
    Public Sub AziendaLavoro(ByVal gGUIDAzienda As Guid, ByVal sRagioneSociale As String)
        ' An empty name is shown as the localized "<senzanome>" text, and that text, not an empty
        ' string, is what gets stored as AziendaCorrenteCI. The label stays hidden for an empty
        ' Guid, yet the Guid is still saved. The stored pair becomes the default that
        ' ManageDocuments uses.
        If sRagioneSociale = String.Empty Then
            sRagioneSociale = Framework.App.BaseApp.GetString("<senzanome>")
        End If
        labAzienda.Visible = (gGUIDAzienda <> Guid.Empty)
        labAzienda.Text = sRagioneSociale
        My.Settings.AziendaCorrenteGUID = gGUIDAzienda
        My.Settings.AziendaCorrenteCI = sRagioneSociale
    End Sub
    Public Sub Search(ByVal sSearchedText As String)
        Dim byFilter As Core.UI.enFilterMode = enFilterMode.Tutti

        ' Every searched text is added to the search box's autocomplete list before it is handled,
        ' including the special commands below.
        txtSearch.AutoCompleteCustomSource.Add(sSearchedText)
        Dim i As Integer

        ' segreto sblocco CONFIG
        If sSearchedText = "about:config" Then
            ' The text "about:config" shows a hidden event. The search stops only if that event is
            ' generated and answered OK; otherwise the text goes on as an ordinary search.
            If Framework.App.BaseApp.Current.EventMan.Generate(Framework.App.EventCodes.Hidden_CongratulationsAboutConfiguration_Info) Then
                If Framework.App.BaseApp.Current.EventMan.Display = Framework.Core.Log.enMsgBoxResult.OK Then Exit Sub
            End If
        End If

        ' Example: "help:index" becomes "help:index.htm". The first colon is at index 4, so i is
        ' 5, and "index.htm" is passed as the topic to Help.ShowHelp together with the application
        ' help file. No search follows.
        If sSearchedText.StartsWith("help:") Then
            If Not sSearchedText.EndsWith(".htm") Then
                sSearchedText &= ".htm"
            End If
            i = sSearchedText.IndexOf(":") + 1
            sSearchedText = sSearchedText.Substring(i)
            Help.ShowHelp(Me, Framework.App.BaseApp.HelpFile, sSearchedText)
            Exit Sub
        End If

        ' With "search all" unchecked, each checked mnuSearchIn item that has a numeric Tag adds
        ' its value to the filter with Or, starting from Tutti. For example, tags "2" and "8" give
        ' Tutti Or 2 Or 8. Items with no Tag or a non-numeric Tag are ignored, and when nothing is
        ' checked the filter stays Tutti.
        If mnuSearchAll.CheckState = CheckState.Unchecked Then
            For Each mn As ToolStripItem In mnuSearchOptions.DropDownItems
                If mn.Name.StartsWith("mnuSearchIn") Then
                    Dim mnF As ToolStripMenuItem = mn

                    If mnF.CheckState = CheckState.Checked Then
                        If mnF.Tag IsNot Nothing AndAlso _
                            IsNumeric(mnF.Tag) Then
                            byFilter = byFilter Or CByte(mnF.Tag)
                        End If
                    End If
                End If
            Next
        End If

        ' The combined value goes to the two-argument overload, so the search runs against the
        ' working company stored in My.Settings.
        ManageDocuments(byFilter, sSearchedText)

    End Sub


#End Region

#Region " Tema "

    ''' <summary>
    ''' Minimizes the home form only when it exists and has not been disposed, so a home form that
    ''' was already closed is left alone.
    ''' </summary>
    Private Sub priRiduciHome()
        If (f_frmMyHome IsNot Nothing) AndAlso _
            (Not f_frmMyHome.IsDisposed) Then
            f_frmMyHome.WindowState = FormWindowState.Minimized
        End If
    End Sub

#End Region

#Region " Inizializzazione del Form "


#End Region

End Class
End Namespace
