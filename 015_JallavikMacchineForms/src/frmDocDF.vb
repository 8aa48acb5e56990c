' Edits a manufacturer's declaration document row (docFTDF) that belongs to a technical-file row
' (FascicoloTecnico) and a machine header (ReportHeaderViewer), shows it as a read-only RTF
' preview, and prepares localisation tables when the document is printed. Init creates the dataset
' and binding sources. eSync and eUpdate choose which child tables travel with the load and the
' save. After each sync, eAfterSync finds the document by Parameters.ObjectGUID, caches its CI,
' language and revision through SelectedDocument, picks the directive (which decides the report
' and the fields shown) and renders the preview. After a save, eAfterUpdate compares the cached
' values with the saved row and reloads the technical-file window when they differ. The directive
' seen at the first sync fixes the report manager and its locale table for the life of the form.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Reports
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing

<CALVIVANWindow("docFTDF.doc", False)>
<CALVIVANWindow("docFTDF.DF1.doc", False)>
<CALVIVANWindow("docFTDF.DF2.doc", False)>
<CALVIVANWindow("docFTDF.DI2.doc", False)>
Partial Public Class frmDocDF
    Inherits frmDoc
    Implements Framework.UI.Menu.ISupportsEdit

#Region "Member section"
    ''' <summary>
    ''' Created in InitializeMoreComponent rather than by the designer, so it stays Nothing in
    ''' design mode; EnableControls checks for that.
    ''' </summary>
    Private tbrReset As ToolStripButton = Nothing
    ''' <summary>
    ''' Built and docked into panPreview in InitializeMoreComponent; both priRefreshRTF overloads
    ''' replace its Rtf wholesale.
    ''' </summary>
    Private WithEvents rtfText As ExtendedRichTextBox = Nothing
    ''' <summary>
    ''' Turns a docFTDF row plus the dataset into RTF text; its Localizzazione is set from
    ''' LocalizzazioneDocumento before every GetDF call, so the preview follows the document
    ''' language.
    ''' </summary>
    Private WithEvents rtfGenerator As New clPreviewRTF()
    ''' <summary>
    ''' Bound to the FascicoloTecnico table and created in Init; it carries the CI, revision and
    ''' language fields, and eBeforeUpdate commits it before saving.
    ''' </summary>
    Private bsFascicoloTecnico As BindingSource = Nothing
    ''' <summary>
    ''' Either "ReportDF1" or "ReportDF2", chosen together with the report manager; the
    ''' report-preparation handler uses it to find the translation table in the local report data
    ''' source. It stays empty until the report manager exists.
    ''' </summary>
    Private sLocaleTableName As String = String.Empty
    ''' <summary>
    ''' Only created when the native cue banner cannot be set on comDtDoc; it paints the same hint
    ''' text instead.
    ''' </summary>
    Private cusdtDoc As Framework.UI.ucCustomPaintTextBox = Nothing
    ''' <summary>
    ''' Cached CI of the selected technical file; while empty, the CI property falls back to the
    ''' base lookup.
    ''' </summary>
    Private sCI As String = String.Empty
    ''' <summary>
    ''' Lazily computed minimum authorisation; once set it is reused for the life of the form.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' GUID of the norm read from the document row; priImpostaDirettiva and buNorme_Click compare
    ''' it with the global "98/37/CE" GUID.
    ''' </summary>
    Private gGUIDDirettiva As Guid = Guid.Empty
    ''' <summary>
    ''' Filled from ExtraParameters("GUIDP") or, when still empty, from the header row's
    ''' MacchinaGUID; the norms dialog is scoped by it.
    ''' </summary>
    Private gGUIDP_Macchina As Guid = Guid.Empty
    ''' <summary>
    ''' Company and project GUIDs arrive through ExtraParameters and drive the authorisation checks
    ''' below.
    ''' </summary>
    Private gGUIDP_Progetto As Guid = Guid.Empty
    Private gGUIDP_Azienda As Guid = Guid.Empty
    ''' <summary>
    ''' Technical-file row of the open document; the SelectedDocument setter keeps it and the three
    ''' cached strings in step.
    ''' </summary>
    Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow = Nothing
    Private sLocalizzazioneDocumento As String = String.Empty
    Private sRevisioneDocumento As String = String.Empty

#End Region

#Region "Private/Protected section"

    ''' <summary>
    ''' Re-renders the preview by finding the document row itself; used by the modified-state
    ''' delegate from Init and after a successful report translation. Exceptions are logged, not
    ''' raised.
    ''' </summary>
    Private Function priRefreshRTF() As Boolean
        Dim bRetVal As Boolean = False

        Try
            If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
                Dim cemDS As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)

                ' Typed-dataset FindByGUID returns Nothing when the row is not loaded, e.g. before
                ' the first sync, and then the preview is left as it was.
                Dim rowDoc As cemfuDataSet.docFTDFRow = cemDS.docFTDF.FindByGUID(Parameters.ObjectGUID)

                If rowDoc IsNot Nothing Then
                    rtfGenerator.Localizzazione = Me.LocalizzazioneDocumento
                    Me.rtfText.Rtf = rtfGenerator.GetDF(rowDoc, cemDS)
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            bRetVal = False
        End Try

        Return bRetVal
    End Function

    ''' <summary>
    ''' Same rendering for a row the caller already holds (eAfterSync); a null row or a dataset of
    ''' another type leaves the preview untouched.
    ''' </summary>
    Private Function priRefreshRTF(ByVal rowDF As cemfuDataSet.docFTDFRow) As Boolean
        Dim bRetVal As Boolean = False

        Try
            If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet AndAlso rowDF IsNot Nothing Then
                Dim cemDS As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)

                rtfGenerator.Localizzazione = Me.LocalizzazioneDocumento
                Me.rtfText.Rtf = rtfGenerator.GetDF(rowDF, cemDS)
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            bRetVal = False
        End Try

        Return bRetVal
    End Function

    ''' <summary>
    ''' Classifies the document by its norm: nDirettiva starts at 1, so a null GUID_Norma behaves
    ''' like the "98/37/CE" case and leaves GUIDDirettiva unchanged. A norm matching that global
    ''' GUID gives 1, any other norm gives 2. The result chooses the report and locale table (only
    ''' the first time) and the user-data fields shown.
    ''' </summary>
    Private Sub priImpostaDirettiva(ByVal rowDF As cemfuDataSet.docFTDFRow)
        Dim nDirettiva As Integer = 1
        Dim bShowUtente As Boolean = False

        'Carico la direttiva
        If rowDF.IsGUID_NormaNull = False Then
            Me.GUIDDirettiva = rowDF.GUID_Norma

            If Me.GUIDDirettiva = BaseApp.Current.GlobalGUID("98/37/CE") Then
                nDirettiva = 1
            Else
                nDirettiva = 2
            End If
        End If

        ' The report manager is created only once, so a norm changed by a later sync does not swap
        ' the report or sLocaleTableName. The report name is DataMemberTable plus a suffix, e.g.
        ' "DOCFTDF001"; the language is the application localisation in lower case, e.g. "EN"
        ' gives "en", or "it" when none is set.
        If Me.ReportManager Is Nothing Then
            If nDirettiva = 1 Then
                Me.ReportManager = New clReportMan(Me.DataMemberTable & "001", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
                sLocaleTableName = "ReportDF1"
            Else
                Me.ReportManager = New clReportMan(Me.DataMemberTable & "002", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
                sLocaleTableName = "ReportDF2"
            End If

            ' This subscription happens only together with the single creation above, so it is
            ' added once; FormClosed removes it.
            AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

            MyBase.ReportManager.InitAutorizzazioni(11334, 11335, Me.AutorizzazioneUtente)
        End If

        ' The user's name, address, city and country fields appear only for directive 2; directive
        ' 1 hides all nine controls.
        bShowUtente = (nDirettiva <> 1)

        'Imposto la visibilita
        labUte.Visible = bShowUtente
        labUteNome.Visible = bShowUtente
        txtUteNome.Visible = bShowUtente
        labUteIndirizzo.Visible = bShowUtente
        txtUteIndirizzo.Visible = bShowUtente
        labUteCitta.Visible = bShowUtente
        panDocUteCitta.Visible = bShowUtente
        labUteNazione.Visible = bShowUtente
        txtUteNazione.Visible = bShowUtente
        'Setto le label piu appropriate
        If nDirettiva = 2 Then
            Me.P3.Text = BaseApp.GetString("Dati della quasi macchina")
            labNormeT.Text = BaseApp.GetString("Requisiti essenziali applicati:")
            labNormeN.Text = BaseApp.GetString("Direttive comunitarie pertinenti:")
        End If
    End Sub

    ''' <summary>
    ''' Reloads the machine header for this document through the "SyncReportHeaderViewer" command
    ''' into the shared dataset, then copies serial number, use and trade name onto the document
    ''' row, copying nulls as nulls. It returns True even when either row is missing; False only
    ''' means an exception, which is queued through EventMan.Generate so tbrReset_Click can display
    ''' it.
    ''' </summary>
    Private Function priImpostaMacchina() As Boolean
        Dim bRetVal As Boolean = False

        Try
            Dim dobjRHV As IDataObject(Of DataSet) = factory.Create(Of DataSet)("ReportHeaderViewer")

            'carico la macchina
            Using ocmd As New DataObjectCommand("SyncReportHeaderViewer", Parameters.ObjectGUID, "ReportHeaderViewer")
                dobjRHV.Fill(Me.ConsumerDataSource, ocmd)
            End Using

            If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
                Dim cemdsTarget As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)

                Dim rowDF As docFTDFRow = cemdsTarget.docFTDF.FindByGUID(Parameters.ObjectGUID)
                Dim rowHV As ReportHeaderViewerRow = cemdsTarget.ReportHeaderViewer.FindByDocGUID(Parameters.ObjectGUID)

                If rowDF IsNot Nothing AndAlso rowHV IsNot Nothing Then
                    'Carico la macchina sul documento
                    If rowHV.IsMacchinaMatricolaNull = False Then
                        rowDF.Matricola = rowHV.MacchinaMatricola
                    Else
                        rowDF.SetMatricolaNull()
                    End If
                    If rowHV.IsMacchinaUsoNull = False Then
                        rowDF.Uso = rowHV.MacchinaUso
                    Else
                        rowDF.SetUsoNull()
                    End If
                    If rowHV.IsDenoCommercialeNull = False Then
                        rowDF.DenoCommerciale = rowHV.DenoCommerciale
                    Else
                        rowDF.SetDenoCommercialeNull()
                    End If

                    ' Makes the controls on both binding sources re-read the current row, so the
                    ' copied values appear without another sync.
                    bsHeader.ResetCurrentItem()
                    bsOggetto.ResetCurrentItem()
                End If
            End If

            bRetVal = True
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
            bRetVal = False
        End Try

        Return bRetVal
    End Function

    ''' <summary>
    ''' Order matters: SelectedDocument must be assigned first because it sets
    ''' LocalizzazioneDocumento, which priRefreshRTF hands to the RTF generator; priImpostaDirettiva
    ''' sets GUIDDirettiva and the report manager before any print can happen.
    ''' </summary>
    Private Sub frmDocDF_eAfterSync(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync

        If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
            Dim cemDS As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)

            Dim rowDF As cemfuDataSet.docFTDFRow = cemDS.docFTDF.FindByGUID(Parameters.ObjectGUID)

            If rowDF IsNot Nothing Then
                'aggiorno la ref al documento selezionato
                Me.SelectedDocument = rowDF.FascicoloTecnicoRow

                priImpostaDirettiva(rowDF)

                priRefreshRTF(rowDF)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Combines the after-sync steps with the line-machine setup that frmDocDF_Load performs; it
    ''' has no Handles clause, so it runs only if attached by hand.
    ''' </summary>
    <Obsolete("Use OpenDOC defined in WinManager")>
    Private Sub frmDocDF_eAfterSync_Legacy(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)

        If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
            Dim cemDS As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)

            Dim rowDF As cemfuDataSet.docFTDFRow = cemDS.docFTDF.FindByGUID(Parameters.ObjectGUID)

            If rowDF IsNot Nothing Then
                'aggiorno la ref al documento selezionato
                Me.SelectedDocument = rowDF.FascicoloTecnicoRow

                priImpostaDirettiva(rowDF)
                priRefreshRTF(rowDF)

                Dim rowHV As ReportHeaderViewerRow = cemDS.ReportHeaderViewer.FindByDocGUID(rowDF.GUID)

                If rowHV IsNot Nothing Then
                    If GUIDP_Macchina = Guid.Empty Then
                        GUIDP_Macchina = rowHV.MacchinaGUID
                    End If

                    Dim nAllegato As Integer = If(rowHV.IsflAllegatoIVNull, -1, rowHV.flAllegatoIV)

                    If If(rowHV.IsflLineaNull, False, rowHV.flLinea) Then
                        tbrReset.Image = My.Resources.tbrResetMa1s24
                        bsStatoComponenti.DataSource = BaseApp.Current.LocaleDataSet
                        bsStatoComponenti.DataMember = "StatoComponentiDCF"
                        comComponenti.DisplayMember = "DS"
                        comComponenti.ValueMember = "Value"
                        comComponenti.DataSource = bsStatoComponenti
                        comComponenti.Enabled = Me.EnableControls
                        Me.proBindingControl(comComponenti, "Componenti", bsOggetto)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' After a save, re-reads CI, language and revision from the technical-file row, normalised the
    ''' same way as the SelectedDocument setter (null language gives "IT", otherwise trimmed and
    ''' upper-cased, so " en" becomes "EN"). If any of the three differs from the cached value, the
    ''' cache is refreshed and the technical-file window is reloaded with the same GUID.
    ''' </summary>
    Private Sub frmDocDF_eAfterUpdate(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate
        If SelectedDocument IsNot Nothing Then

            Dim sNewCI As String = If(SelectedDocument.IsCINull, String.Empty, SelectedDocument.CI)
            Dim slocal As String = If(SelectedDocument.IsLocalizzazioneNull, "IT", SelectedDocument.Localizzazione.Trim.ToUpperInvariant)
            Dim srev As String = If(SelectedDocument.IsRevisioneNull, String.Empty, SelectedDocument.Revisione)

            If sNewCI <> Me.sCI Or slocal <> Me.LocalizzazioneDocumento Or srev <> Me.RevisioneDocumento Then
                ' Self-assignment re-runs the setter, which rewrites sCI, LocalizzazioneDocumento
                ' and RevisioneDocumento from the saved row.
                Me.SelectedDocument = Me.SelectedDocument
                ' Forzo il reload del form associato, perchè il title potrebbe essere cambiato durante l'update
                FormManager.Current.OnReload("FascicoloTecnico", Parameters.ObjectGUID)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Without EndEdit, a value still being typed in the CI or revision box would not reach the
    ''' FascicoloTecnico row before the save.
    ''' </summary>
    Private Sub frmDocDF_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeUpdate
        'Forzo la scrittura dei controlli
        bsFascicoloTecnico.EndEdit()
    End Sub

    ''' <summary>
    ''' ReportHeaderViewer must be among the synced children: Load, eAfterSync, priImpostaMacchina
    ''' and the header bindings all look up the header by document GUID.
    ''' </summary>
    Private Sub frmDocDF_eSync(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("Norma")
        e.Command.ChildTables.Add("Requisito")
        e.Command.ChildTables.Add("MacchinaRequisitiConformiView")
        e.Command.ChildTables.Add("ReportHeaderViewer")
    End Sub

    ''' <summary>
    ''' Only FascicoloTecnico and Norma are saved with the document; the header data is bound with
    ''' DataSourceUpdateMode.Never and is not sent back.
    ''' </summary>
    Private Sub frmDocDF_eUpdate(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("Norma")
    End Sub

    ''' <summary>
    ''' When the header flags the machine as a line (a null flLinea counts as False), swaps the
    ''' reset icon and turns comComponenti into a lookup on the StatoComponentiDCF locale table,
    ''' showing DS and storing Value. GUIDP_Macchina is taken from the header only if
    ''' ExtraParameters did not already supply it.
    ''' </summary>
    Private Sub frmDocDF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
            Dim cemDS As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)

            Dim rowDF As cemfuDataSet.docFTDFRow = cemDS.docFTDF.FindByGUID(Parameters.ObjectGUID)

            If rowDF IsNot Nothing Then
                Dim rowHV As ReportHeaderViewerRow = cemDS.ReportHeaderViewer.FindByDocGUID(rowDF.GUID)

                If rowHV IsNot Nothing Then
                    If GUIDP_Macchina = Guid.Empty Then
                        GUIDP_Macchina = rowHV.MacchinaGUID
                    End If

                    Dim nAllegato As Integer = If(rowHV.IsflAllegatoIVNull, -1, rowHV.flAllegatoIV)

                    If If(rowHV.IsflLineaNull, False, rowHV.flLinea) Then
                        tbrReset.Image = My.Resources.tbrResetMa1s24
                        bsStatoComponenti.DataSource = BaseApp.Current.LocaleDataSet
                        bsStatoComponenti.DataMember = "StatoComponentiDCF"
                        comComponenti.DisplayMember = "DS"
                        comComponenti.ValueMember = "Value"
                        comComponenti.DataSource = bsStatoComponenti
                        comComponenti.Enabled = Me.EnableControls
                        ' Routed through the override below, which binds SelectedValue instead of
                        ' the default property.
                        Me.proBindingControl(comComponenti, "Componenti", bsOggetto)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches the handler added in priImpostaDirettiva; when no report manager was ever created
    ''' there is nothing to remove.
    ''' </summary>
    Private Sub frmDocDF_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.ReportManager IsNot Nothing Then
            RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If
    End Sub

    ''' <summary>
    ''' Runs before a report is printed. If the local report data source has no LocalReportFormula
    ''' table it changes nothing. Otherwise it sets the locale tables and ordering, then decides the
    ''' destination language. For an Italian document, or when the directive's translation table is
    ''' missing, LocaleDestination is cleared. For another language, the supported language is
    ''' looked up; if it differs from the document's, the user is asked. Yes translates both tables,
    ''' Cancel aborts the print, and any other answer prints in the supported language.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)
        Dim cdsSource As DataSet = CType(BaseApp.Current, CEMApp).LocalReportDataSource
        Dim LocalisationTable As DataTable = If(cdsSource.Tables.Contains(sLocaleTableName), cdsSource.Tables(sLocaleTableName), Nothing)
        Dim LocalReportFormula As DataTable = If(cdsSource.Tables.Contains("LocalReportFormula"), cdsSource.Tables("LocalReportFormula"), Nothing)

        If LocalReportFormula IsNot Nothing Then
            ' The formula table is passed for every print, translated or not; the ordering is
            ' reset to the standard "{@ReportLocale}" filter each time.
            Me.ReportManager.ReportParameter(enDefaultReportParameters.LocaleTables.ToString()) = LocalReportFormula
            Me.ReportManager.ReportParameter(enDefaultReportParameters.LocaleOrdering.ToString()) = "{@ReportLocale}" 'ISSUE0002432: Reimposto il filtro standard

            If LocalizzazioneDocumento <> "IT" AndAlso LocalisationTable IsNot Nothing Then
                'Svolgo la traduzione del report
                Dim bUnlokedError As Boolean = (BaseApp.Current.GetSupportedLocalisation(LocalizzazioneDocumento, "Bing") = LocalizzazioneDocumento)
                ' Returns the language the report can actually be printed in, e.g. "IT" for a
                ' document in "FR" when no French version is available; equality with the document
                ' language means no question is asked.
                Dim sTgtSupportedReport As String = BaseApp.Current.GetSupportedLocalisation(LocalizzazioneDocumento, "DF", If(bUnlokedError, 11333, 11332), e.ReportTitle)
                If sTgtSupportedReport <> LocalizzazioneDocumento Then
                    Dim nMSRes As enMsgBoxResult = BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
                    Dim bMResRetVal As Boolean = False

                    If nMSRes = enMsgBoxResult.Yes Then
                        bMResRetVal = TranslateMe(LocalReportFormula, LocalizzazioneDocumento)
                        ' VB And, not AndAlso, so the second table is translated even when the
                        ' first fails; the result is True only if both succeeded.
                        bMResRetVal = TranslateMe(LocalisationTable, LocalizzazioneDocumento) And bMResRetVal
                    ElseIf nMSRes = enMsgBoxResult.Cancel Then
                        e.Cancel = True
                    End If

                    ' Only a successful translation after Yes promotes the target to the document
                    ' language and re-renders the preview in it. A failed translation keeps the
                    ' supported language returned by the lookup.
                    If bMResRetVal Then
                        sTgtSupportedReport = LocalizzazioneDocumento
                        priRefreshRTF() 'sposto qui l'aggiornamento dell'RTF localizzato in quanto questo bisogna farlo SOLO quando lo user clicca su Si e la traduzione va a buon fine
                    End If
                End If

                ' Example: document "FR", lookup returns "IT", user answers No, so the target is
                ' "IT" and LocaleDestination is cleared. With Yes and both translations
                ' succeeding, the target becomes "FR" and the translation table is passed along.
                If Not e.Cancel AndAlso sTgtSupportedReport <> "IT" AndAlso Not String.IsNullOrEmpty(sTgtSupportedReport) Then
                    Me.ReportManager.ReportParameter("LocalisationTable") = LocalisationTable
                    Me.ReportManager.ReportParameter("LocaleDestination") = sTgtSupportedReport
                Else
                    Me.ReportManager.ReportParameter("LocaleDestination") = Nothing
                End If
            Else
                'Se siamo in Italia non c'e bisogno di localizzare nulla
                Me.ReportManager.ReportParameter("LocaleDestination") = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by both norm buttons. buNormeT opens the requirements dialog only while the directive
    ''' differs from the "98/37/CE" one; every other case, including buNormeT under that directive,
    ''' opens the norms dialog, which edits NormeNDS. Both dialogs start from the row's current
    ''' selection. OK with an empty selection nulls the column, and any other result leaves the row
    ''' unchanged.
    ''' </summary>
    Private Sub buNorme_Click(sender As Object, e As EventArgs) Handles buNormeN.Click, buNormeT.Click
        Dim CEMDS As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
        Dim rowDF As cemfuDataSet.docFTDFRow = CEMDS.docFTDF.FindByGUID(Parameters.ObjectGUID)

        If rowDF IsNot Nothing Then
            Dim sDS As String
            sDS = String.Empty

            ' VB And evaluates both sides, so the global GUID lookup runs on every click.
            If sender Is Me.buNormeT And Me.GUIDDirettiva <> BaseApp.Current.GlobalGUID("98/37/CE") Then
                Using dlgTT As New frmToolRequisiti()

                ' As for the norms below: pending edits are committed, so the choice set on the row is a change to save.
                bsOggetto.EndEdit()
                dlgTT.DataSource = CEMDS
                dlgTT.NormaGUID = Me.GUIDDirettiva
                dlgTT.flDiscardChanges = True
                dlgTT.SelezioneIniziale = If(rowDF.IsNormeTDSNull, String.Empty, rowDF.NormeTDS)

                If dlgTT.ShowDialog(Me) = DialogResult.OK Then
                    ' The selection string from the dialog is stored as returned; the form does
                    ' not parse it.
                    sDS = dlgTT.SelezioneRitorno

                    If String.IsNullOrEmpty(sDS) Then
                        rowDF.SetNormeTDSNull()
                    Else
                        rowDF.NormeTDS = sDS
                    End If
                End If
                End Using
            Else
                Using dlgTN As New frmToolNorme()

                'ISSUE0002389 - Attivo sul caso sopra ma non sa come mai presenta lo stesso problema
                bsOggetto.EndEdit()

                ' Scoped by machine rather than by norm, so an empty GUIDP_Macchina reaches the
                ' dialog as Guid.Empty.
                dlgTN.DataSource = CEMDS
                dlgTN.MacchinaGUID = Me.GUIDP_Macchina
                dlgTN.flDiscardChanges = True
                dlgTN.SelezioneIniziale = If(rowDF.IsNormeNDSNull, String.Empty, rowDF.NormeNDS)

                If dlgTN.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    sDS = dlgTN.SelezioneRitorno

                    If String.IsNullOrEmpty(sDS) Then
                        rowDF.SetNormeNDSNull()
                    Else
                        rowDF.NormeNDS = sDS
                    End If
                End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Brings the machine-data tab to the front so the user sees the fields that will be
    ''' overwritten, queues a confirmation carrying the CI, and on Yes copies the header values
    ''' again; a failure displays the error priImpostaMacchina queued.
    ''' </summary>
    Private Sub tbrReset_Click(sender As Object, e As EventArgs)
        Me.T1.SelectedTab = Me.P3
        BaseApp.Current.EventMan.Generate(11341, Me.CI)

        If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
            If priImpostaMacchina() = False Then
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the item at index 1 makes txtMacchine editable; index 0 or no selection (-1) keeps it
    ''' read-only and disabled.
    ''' </summary>
    Private Sub comComponenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comComponenti.SelectedIndexChanged
        Me.txtMacchine.ReadOnly = Me.comComponenti.SelectedIndex <> 1
        Me.txtMacchine.Enabled = Not Me.txtMacchine.ReadOnly
    End Sub
#End Region

#Region "Constructors"

    Public Sub New()

        ' Chiamata richiesta da Windows Form Designer.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent().
        'Nella base le move devono essere fatte nell'ordine dell'oggetto 
        'Invertito rispetto a come voglio che sia disposto
        Me.Controls.SetChildIndex(panMain, 0)
        Me.Controls.SetChildIndex(barMain, 1)
        Me.Controls.SetChildIndex(barMenu, 2)

        ' In design mode the runtime extras are skipped, so tbrReset and rtfText stay Nothing
        ' there.
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)

            Me.InitializeMoreComponent()
        End If

    End Sub

    ''' <summary>
    ''' Adds the runtime-only parts: the reset toolbar button, the date hint on comDtDoc and the
    ''' preview box. Layout is suspended throughout and always resumed in Finally, even when a step
    ''' throws and is logged.
    ''' </summary>
    Private Sub InitializeMoreComponent()
        Me.SuspendLayout()

        Try
            Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(frmDocDF))

            'Ok inserisco il bottone reset dentro la toolbar
            Me.tbrReset = New System.Windows.Forms.ToolStripButton
            Me.tbrReset.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrResetMa2s24
            ' MergeAction.Insert with MergeIndex 16 fixes where the button lands when this toolbar
            ' is merged into another; locally it sits at index 1 of barMain.
            Me.tbrReset.MergeAction = MergeAction.Insert
            Me.tbrReset.MergeIndex = 16
            Me.tbrReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.tbrReset.Name = "tbrReset"
            Me.tbrReset.Text = BaseApp.GetString("Re-imposta macchina")
            AddHandler tbrReset.Click, AddressOf tbrReset_Click

            Me.barMain.Items.Insert(1, Me.tbrReset)

            Dim sTip As String = String.Format("({0})", BaseApp.GetString("Data documento"))

            ' Example: the hint reads "(Data documento)" in the current language; if the native
            ' cue banner call fails, the custom-painted overlay shows the same text.
            If Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(comDtDoc, sTip) = False Then
                cusdtDoc = New Framework.UI.ucCustomPaintTextBox(comDtDoc)
                cusdtDoc.ShadowText = sTip
            End If

            rtfText = New ExtendedRichTextBox()
            rtfText.Dock = DockStyle.Fill
            rtfText.BorderStyle = BorderStyle.None
            rtfText.HideSelection = False
            rtfText.ShortcutsEnabled = False
            rtfText.ReadOnly = True
            panPreview.Controls.Add(rtfText)
            ' Index 0 puts the box at the front of the z-order, so it is docked last and its Fill
            ' takes the space left by the panel's other docked controls.
            panPreview.Controls.SetChildIndex(rtfText, 0)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' The dataset is created before MyBase.Init, and bsFascicoloTecnico must exist before
    ''' proBindControls and eBeforeUpdate use it. The delegate re-renders the preview each time the
    ''' modified state changes to modified. The language combo lists only enabled entries compatible
    ''' with "DF", ordered by OrderEU.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        Me.ConsumerDataSource = New cemfuDataSet()
        Me.IsModiChangedDelegate = New EventHandler(Of EventArgs)(Sub(sender As Object, e As EventArgs)
                                                                      If Me.isModi Then
                                                                          priRefreshRTF()
                                                                      End If
                                                                  End Sub)
        comFascicoloTecnicoLocalizzazione.Filter = " flEnabled = True "
        comFascicoloTecnicoLocalizzazione.Sort = " OrderEU ASC "
        comFascicoloTecnicoLocalizzazione.Compatibility = "DF"
        comFascicoloTecnicoLocalizzazione.ShowDSExtendedValue = True
        Me.comFascicoloTecnicoLocalizzazione.Init()

        Me.bsFascicoloTecnico = New BindingSource
        Me.bsFascicoloTecnico.DataSource = ConsumerDataSource
        Me.bsFascicoloTecnico.DataMember = "FascicoloTecnico"

        Return MyBase.Init()
    End Function

    ''' <summary>
    ''' Adds bindings only when the base binding succeeded, and reports IsBound rather than the base
    ''' result. bsMacchinaDati is the same object as bsHeader, so pointing it at ReportHeaderViewer
    ''' here is what priImpostaMacchina later refreshes. Header fields use
    ''' DataSourceUpdateMode.Never, so they are display-only and nulls show as empty text.
    ''' </summary>
    Protected Overrides Function proBindControls() As Boolean

        If MyBase.proBindControls Then
            Me.proBindingControl(txtFascicoloTecnicoCI, "CI", bsFascicoloTecnico)
            Me.proBindingControl(txtFascicoloTecnicoRevisione, "Revisione", bsFascicoloTecnico)
            Me.proBindingControl(comFascicoloTecnicoLocalizzazione, "Localizzazione", bsFascicoloTecnico)

            Dim bsMacchinaDati As BindingSource = bsHeader
            bsMacchinaDati.DataMember = "ReportHeaderViewer"
            bsMacchinaDati.DataSource = Me.ConsumerDataSource

            txtCI.DataBindings.Add("Text", bsMacchinaDati, "MacchinaCI", True, DataSourceUpdateMode.Never, String.Empty)
            txtTipo.DataBindings.Add("Text", bsMacchinaDati, "MacchinaTipo", True, DataSourceUpdateMode.Never, String.Empty)
            ' Revision date shown as day/month/year, e.g. 05/03/2021.
            txtdtRevisione.DataBindings.Add("Text", bsMacchinaDati, "dtRevisione", True, DataSourceUpdateMode.Never, String.Empty, "dd/MM/yyyy")
            txtRevisione.DataBindings.Add("Text", bsMacchinaDati, "MacchinaRevisione", True, DataSourceUpdateMode.Never, String.Empty)
            txtAnno.DataBindings.Add("Text", bsMacchinaDati, "MacchinaAnno", True, DataSourceUpdateMode.Never, String.Empty)

            'i dati dell'azienda definiti per la macchina
            txtRagioneSociale.DataBindings.Add("Text", bsMacchinaDati, "AziendaRagionesociale", False, DataSourceUpdateMode.Never, String.Empty)
            txtPIVA.DataBindings.Add("Text", bsMacchinaDati, "AziendaPIVA", True, DataSourceUpdateMode.Never, String.Empty)
            txtIndirizzo.DataBindings.Add("Text", bsMacchinaDati, "AziendaIndirizzo", True, DataSourceUpdateMode.Never, String.Empty)
            txtCitta.DataBindings.Add("Text", bsMacchinaDati, "AziendaCitta", True, DataSourceUpdateMode.Never, String.Empty)
            txtCAP.DataBindings.Add("Text", bsMacchinaDati, "AziendaCAP", True, DataSourceUpdateMode.Never, String.Empty)
            txtProvincia.DataBindings.Add("Text", bsMacchinaDati, "AziendaProvincia", True, DataSourceUpdateMode.Never, String.Empty)
            txtNazione.DataBindings.Add("Text", bsMacchinaDati, "AziendaNazione", True, DataSourceUpdateMode.Never, String.Empty)
        End If

        Return Me.IsBound

    End Function

    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            ' Configuration name handed to the data-object factory, read from files under
            ' FactoryDataPath.
            Return "cemfu.sqlclient"
        End Get
    End Property

    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            ' Also the prefix of the report names built in priImpostaDirettiva, giving
            ' "DOCFTDF001" or "DOCFTDF002".
            Return "DOCFTDF"
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached CI when set, otherwise asks the base for the CI of the FascicoloTecnico
    ''' record; an empty cached CI therefore always falls through.
    ''' </summary>
    Public Overrides Property CI() As String
        Get
            If String.IsNullOrEmpty(Me.sCI) Then
                Return MyBase.CI("FascicoloTecnico")
            Else
                Return sCI
            End If
        End Get
        Protected Set(ByVal value As String)
            sCI = value
        End Set
    End Property

    ''' <summary>
    ''' A new document (empty GUID) gets the generic title and keeps its tooltip; a saved one shows
    ''' e.g. "FT-12 (Dichiarazione)" with the full name in the tooltip. The same text goes to the
    ''' window caption and the tab.
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTitle As String = String.Empty

        If Parameters.ObjectGUID = Guid.Empty Then
            sTitle &= BaseApp.GetString("Dichiarazione del Fabbricante")
        Else
            sTitle &= String.Concat(CI, " (", BaseApp.GetString("Dichiarazione"), ")")
            MyBase.ToolTipText = String.Concat(CI, " (", BaseApp.GetString("Dichiarazione del Fabbricante"), ")")
        End If

        Me.Text = sTitle
        MyBase.TabText = sTitle
    End Sub

    ''' <summary>
    ''' If the base cannot locate this window in the tree, tries the technical-file node with the
    ''' same GUID; an exception is logged and gives False.
    ''' </summary>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim bRetVal As Boolean = False

        Try
            bRetVal = MyBase.proEnsureVisibleInTree()

            If bRetVal = False Then
                bRetVal = FormManager(Of Jallavik.Macchine.Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Parameters.ObjectGUID, False, False)
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bRetVal
    End Function

    ''' <summary>
    ''' Warns about unsaved changes, naming the document by CI.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(11350, CI)
    End Function

    ''' <summary>
    ''' Picks the message by failure kind: no exception, a concurrency conflict, or any other error;
    ''' the CI is passed with each.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ex As Exception) As Boolean
        Dim bRetVal As Boolean

        If ex Is Nothing Then
            bRetVal = BaseApp.Current.EventMan.Generate(11345, CI)
        ElseIf TypeOf ex Is DBConcurrencyException Then
            bRetVal = BaseApp.Current.EventMan.Generate(11347, ex, CI)
        Else
            bRetVal = BaseApp.Current.EventMan.Generate(11346, ex, CI)
        End If

        Return bRetVal
    End Function

    ''' <summary>
    ''' comComponenti is bound on SelectedValue and writes on every change; a database null is shown
    ''' as byte 0. Every other control uses the base binding.
    ''' </summary>
    Protected Overrides Sub proBindingControl(ctrl As Control, sCampo As String, ByRef bs As BindingSource)
        If ctrl Is comComponenti Then
            Dim bindRef As New Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, CByte(0))
            proBindControl(ctrl, sCampo, bindRef)
        Else
            Call MyBase.proBindingControl(ctrl, sCampo, bs)
        End If
    End Sub

#End Region

#Region "One-Key Representation of database fields"
    ''' <summary>
    ''' Besides storing the value in the base, the setter copies three keys into typed fields:
    ''' "GUIDP" to the machine, "GUIDP_AZIENDA" to the company, "GUIDP_PROGETTO" to the project.
    ''' Each accepts a Guid or a GUID string; a malformed string makes the Guid constructor throw,
    ''' and values of other types or Nothing leave the fields unchanged.
    ''' </summary>
    Default Public Overrides Property ExtraParameters(sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(value As Object)
            MyBase.ExtraParameters(sKey) = value
            'Inizializzo la variabili membro
            If sKey = "GUIDP" And value IsNot Nothing Then
                If TypeOf (value) Is Guid Then
                    Me.GUIDP_Macchina = CType(value, Guid)
                ElseIf TypeOf (value) Is String Then
                    Me.GUIDP_Macchina = New Guid(CStr(value))
                End If
            ElseIf sKey = "GUIDP_AZIENDA" And value IsNot Nothing Then
                If TypeOf (value) Is Guid Then
                    Me.GUIDP_Azienda = CType(value, Guid)
                ElseIf TypeOf (value) Is String Then
                    Me.GUIDP_Azienda = New Guid(CStr(value))
                End If
            ElseIf sKey = "GUIDP_PROGETTO" And value IsNot Nothing Then
                If TypeOf (value) Is Guid Then
                    Me.GUIDP_Progetto = CType(value, Guid)
                ElseIf TypeOf (value) Is String Then
                    Me.GUIDP_Progetto = New Guid(CStr(value))
                End If
            End If
        End Set
    End Property
#End Region

#Region "ISupportsAutorizzazioni"

    ''' <summary>
    ''' Computed once. Administrators and configurators load the relations first, then get the
    ''' ownership authorisation with full rights on the company (administrator) or on the project
    ''' (configurator); other roles get the create/modify/print authorisation. If the library yields
    ''' nothing, the base value is used. Because of the cache, role changes after the first read are
    ''' not seen.
    ''' </summary>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            If Me.cAutMin Is Nothing Then
                If clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Configuratore Then
                    MyBase.proLoadRelazioni()

                    cAutMin = clUtente.LibreriaAutorizzazioni(CEMUtente.enAutorizzazioni.UdATitolaritaCI)

                    If cAutMin IsNot Nothing AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Tutto
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Tutto
                    End If
                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(CEMUtente.enAutorizzazioni.UdACreazioneModificaStampa)
                End If
            End If

            If Me.cAutMin Is Nothing Then Me.cAutMin = MyBase.AutorizzazioneMinimaRichiesta

            Return cAutMin
        End Get
    End Property

    Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get
        Set(value As clAutorizzazioneUtente)
            If clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Configuratore Then
                ' Applies only to the ownership or customisation authorisations and only when they
                ' currently deny this document.
                If (value.ID = CEMUtente.enAutorizzazioni.UdATitolaritaCI Or value.ID = CEMUtente.enAutorizzazioni.UdAPersonalizzazione) _
                 AndAlso value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Nega Then
                    Me.proLoadRelazioni()

                    'Se l'utente Manager è abilitato alla gestione dell'azienda ho già l'accesso a questo tipo di documento. 
                    'Controllo che la registrazione implicita non abbia già escalato l'autorizzazione sul progetto, nel caso forzo la registrazione dello GUIDP del documento.
                    If (value.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or value.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Tutto) _
                     AndAlso Parameters.ObjectGUID <> Guid.Empty Then
                        value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto
                    End If
                End If
            End If

            ' The value, possibly widened on this document's GUID, is always handed to the base.
            MyBase.AutorizzazioneUtente = value
        End Set
    End Property

    ''' <summary>
    ''' Besides the base behaviour, toggles editing of the CI and revision boxes, both norm buttons
    ''' and the reset button; the language combo is forced off whatever the value.
    ''' </summary>
    Public Overrides Property EnableControls() As Boolean
        Get
            Return MyBase.EnableControls
        End Get
        Set(ByVal value As Boolean)
            MyBase.EnableControls = value
            Me.txtFascicoloTecnicoCI.ReadOnly = Not value
            Me.txtFascicoloTecnicoRevisione.ReadOnly = Not value
            Me.comFascicoloTecnicoLocalizzazione.Enabled = False 'La localizzazione la decido in creazione e non e piu modificabile
            Me.buNormeN.Enabled = value
            Me.buNormeT.Enabled = value
            If tbrReset IsNot Nothing Then tbrReset.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' For the ownership and customisation authorisations, editing is enabled when the company, the
    ''' project or the document itself has the value 255 and disabled otherwise; any other
    ''' authorisation uses the base rule.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        Dim cAut As clAutorizzazioneUtente = Me.AutorizzazioneUtente

        If cAut.ID = CEMUtente.enAutorizzazioni.UdATitolaritaCI Or cAut.ID = CEMUtente.enAutorizzazioni.UdAPersonalizzazione Then
            If cAut.ValorePerGUID(Me.GUIDP_Azienda) = 255 Or cAut.ValorePerGUID(Me.GUIDP_Progetto) = 255 Or cAut.ValorePerGUID(Parameters.ObjectGUID) = 255 Then
                Me.EnableControls = True
            Else
                Me.EnableControls = False
            End If

        Else
            MyBase.AbilitaControlli()
        End If
    End Sub
#End Region

#Region "Form Members Public"
    Public Property GUIDDirettiva() As Guid
        Get
            Return gGUIDDirettiva
        End Get
        Protected Set(next_gGUIDDirettiva As Guid)
            gGUIDDirettiva = next_gGUIDDirettiva
        End Set
    End Property

    Public Property GUIDP_Macchina() As Guid
        Get
            Return gGUIDP_Macchina
        End Get
        Protected Set(next_gGUIDP_Macchina As Guid)
            gGUIDP_Macchina = next_gGUIDP_Macchina
        End Set
    End Property

    Public Property GUIDP_Progetto() As Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Protected Set(next_gGUIDP_Progetto As Guid)
            gGUIDP_Progetto = next_gGUIDP_Progetto
        End Set
    End Property

    Public Property GUIDP_Azienda() As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Protected Set(next_gGUIDP_Azienda As Guid)
            gGUIDP_Azienda = next_gGUIDP_Azienda
        End Set
    End Property


    ''' <summary>
    ''' Setting the row also refreshes the cached language (null gives "IT", otherwise trimmed and
    ''' upper-cased), the CI and the revision; setting Nothing clears all three, so CI falls back to
    ''' the base lookup.
    ''' </summary>
    Public Property SelectedDocument() As FascicoloTecnicoRow
        Get
            Return rowSelectedDocument
        End Get
        Protected Set(value As FascicoloTecnicoRow)
            rowSelectedDocument = value

            'ISSUE0002703
            If value IsNot Nothing Then
                Me.LocalizzazioneDocumento = If(value.IsLocalizzazioneNull, "IT", value.Localizzazione.Trim.ToUpperInvariant)
                Me.CI = If(value.IsCINull, String.Empty, value.CI)
                Me.RevisioneDocumento = If(value.IsRevisioneNull, String.Empty, value.Revisione)
            Else
                Me.LocalizzazioneDocumento = String.Empty
                Me.CI = String.Empty
                Me.RevisioneDocumento = String.Empty
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always upper case or empty; the report handler treats "IT" as no translation needed.
    ''' </summary>
    Public Property LocalizzazioneDocumento() As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(value As String)
            sLocalizzazioneDocumento = value
        End Set
    End Property

    Public Property RevisioneDocumento() As String
        Get
            Return sRevisioneDocumento
        End Get
        Protected Set(value As String)
            sRevisioneDocumento = value
        End Set
    End Property

#End Region

#Region "ISupoprtsEdit"
    ''' <summary>
    ''' Every Can flag and Visible flag is False and every command is empty, so the edit menu offers
    ''' no action for this form.
    ''' </summary>
    Public ReadOnly Property CanCopy As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCopy
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanCut As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCut
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanDelete As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanDelete
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanPaste As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanPaste
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanSelectAll As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanShowProperties As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanUndo As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public Sub Copy() Implements Framework.UI.Menu.ISupportsEdit.Copy

    End Sub

    Public Sub Cut() Implements Framework.UI.Menu.ISupportsEdit.Cut

    End Sub

    Public Sub Delete() Implements Framework.UI.Menu.ISupportsEdit.Delete

    End Sub

    Public Sub Paste() Implements Framework.UI.Menu.ISupportsEdit.Paste

    End Sub

    Public Sub Redo() Implements Framework.UI.Menu.ISupportsEdit.Redo

    End Sub

    Public ReadOnly Property RedoVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public Sub SelectAll() Implements Framework.UI.Menu.ISupportsEdit.SelectAll

    End Sub

    Public Sub ShowProperties() Implements Framework.UI.Menu.ISupportsEdit.ShowProperties

    End Sub

    Public Sub Undo() Implements Framework.UI.Menu.ISupportsEdit.Undo

    End Sub

    Public ReadOnly Property UndoVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property


#End Region
End Class
