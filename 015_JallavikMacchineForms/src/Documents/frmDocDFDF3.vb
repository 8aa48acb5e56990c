' Edits one docFTDF document row, identified by Parameters.ObjectGUID, together with its parent
' FascicoloTecnico row, and shows a read-only RTF preview of the result. Init creates the
' cemfuDataSet and report manager, proBindControls wires the editable and header controls, and the
' eSync and eAfterSync handlers load the tables and then cache the selected document's CI,
' localisation and revision. Those cached values drive the title, the preview language, report
' translation and the reload check after a save. Many edits re-render the preview through
' priViewRTF: toggling the image checkbox, resetting from the machine, and changes to the modified
' state. Editing rights come from the user-authorization overrides, which feed EnableControls.
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.Users
Imports System.ComponentModel
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core.Export.RTF
Imports Jallavik.Macchine.Core
Imports Jallavik.Framework.UI.RTF

Namespace Documents

    ''' <summary>
    ''' A document window for the docFTDF table. It implements ISupportsEdit only so the read-only
    ''' preview can be selected and copied.
    ''' </summary>
    <Framework.App.CALVIVANWindowAttribute("docFTDF.DF3.doc", False)> _
    Public Class frmDocDFDF3
        Inherits Core.WinManager.Forms.frmDoc
        Implements ISupportsEdit

#Region "Variabili"
        ''' <summary>
        ''' Remembers the machine logo GUID, so that unchecking and then rechecking the image
        ''' checkbox can put the same GUID back on the header row after it was nulled.
        ''' </summary>
        Private gMacchinaLogoGUID As Guid = Guid.Empty
        ''' <summary>
        ''' Created in InitializeMoreComponent rather than by the designer. Any use before that must
        ''' check it for Nothing, as the EnableControls setter does.
        ''' </summary>
        Private tbrReset As ToolStripButton = Nothing
        ''' <summary>
        ''' Read-only preview box, filled only by priViewRTF. It is also the target of the Copy and
        ''' SelectAll members.
        ''' </summary>
        Private WithEvents rtfText As ExtendedRichTextBox = Nothing
        Private bsFascicoloTecnico As BindingSource = Nothing
        ''' <summary>
        ''' Created only when the native cue banner cannot be set on comDtDoc, so it stays Nothing
        ''' otherwise.
        ''' </summary>
        Private cusdtDoc As ucCustomPaintTextBox = Nothing
        ''' <summary>
        ''' Cached CI. The CI getter falls back to the FascicoloTecnico table whenever this is
        ''' empty.
        ''' </summary>
        Private sCI As String = String.Empty
        ''' <summary>
        ''' Lazily built by AutorizzazioneMinimaRichiesta and then reused for the life of the form.
        ''' </summary>
        Private cAutMin As clAutorizzazioneUtente = Nothing
        Private gGUIDP_Macchina As Guid = Guid.Empty
        Private gGUIDP_Progetto As Guid = Guid.Empty
        Private gGUIDP_Azienda As Guid = Guid.Empty
        ''' <summary>
        ''' Parent FascicoloTecnico row of the loaded docFTDF row. Setting it through
        ''' SelectedDocument also refreshes the three cached strings below.
        ''' </summary>
        Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow = Nothing
        Private sLocalizzazioneDocumento As String = String.Empty
        Private sRevisioneDocumento As String = String.Empty
#End Region

#Region "metodi override"

        ''' <summary>
        ''' Wiring order matters here. The dataset must exist before the binding source and report
        ''' manager point at it, and MyBase.Init runs last so the base class sees everything already
        ''' configured.
        ''' </summary>
        Public Overrides Function Init() As Boolean

            MyBase.ConsumerDataSource = New cemfuDataSet()

            ' Whenever the modified state changes and the form is dirty, the preview is
            ' re-rendered so it tracks unsaved edits.
            IsModiChangedDelegate = New EventHandler(Of EventArgs)(Sub(sender As Object, e As EventArgs)
                                                                       If (isModi) Then
                                                                           priViewRTF()
                                                                       End If
                                                                   End Sub)

            ' The report name is derived from the table name, for example "DOCFTDF" & "003" gives
            ' "DOCFTDF003". The report locale is the application localisation in lower case, or
            ' "it" when none is set.
            MyBase.ReportManager = New Jallavik.Macchine.Reports.clReportMan(DataMemberTable & "003", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
            ' Subscribed here and removed in FormClosed, so the report manager does not keep
            ' calling into a closed form.
            AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            ReportManager.InitAutorizzazioni(11334, 11335, AutorizzazioneUtente)

            ' The localisation list shows only enabled entries of compatibility "DF", sorted by
            ' OrderEU. Init is called after the filter, sort and flags are set so they apply to
            ' the first load.
            comFascicoloTecnicoLocalizzazione.Filter = " flEnabled = True "
            comFascicoloTecnicoLocalizzazione.Sort = " OrderEU ASC "
            comFascicoloTecnicoLocalizzazione.Compatibility = "DF"
            comFascicoloTecnicoLocalizzazione.ShowDSExtendedValue = True
            comFascicoloTecnicoLocalizzazione.Init()

            ' A separate binding source over the FascicoloTecnico table. eBeforeUpdate ends its
            ' pending edits before a save.
            bsFascicoloTecnico = New BindingSource()
            bsFascicoloTecnico.DataSource = ConsumerDataSource
            bsFascicoloTecnico.DataMember = "FascicoloTecnico"

            Return MyBase.Init()

        End Function

        ''' <summary>
        ''' Bindings are added only when the base binding succeeds. The result reported is IsBound
        ''' rather than the base return value.
        ''' </summary>
        Protected Overrides Function proBindControls() As Boolean

            If (MyBase.proBindControls()) Then

                proBindingControl(txtFascicoloTecnicoCI, "CI", bsFascicoloTecnico)
                proBindingControl(txtFascicoloTecnicoRevisione, "Revisione", bsFascicoloTecnico)
                proBindingControl(txtFascicoloTecnicoDS, "DS", bsFascicoloTecnico)
                proBindingControl(comFascicoloTecnicoLocalizzazione, "Localizzazione", bsFascicoloTecnico)

                ' The header fields bind one way (DataSourceUpdateMode.Never). They display
                ' ReportHeaderViewer values and never write back, which is why eUpdate does not
                ' save that table.
                bsHeader.DataMember = "ReportHeaderViewer"
                bsHeader.DataSource = ConsumerDataSource

                txtCI.DataBindings.Add("Text", bsHeader, "MacchinaCI", True, DataSourceUpdateMode.Never, String.Empty)
                txtProdotto.DataBindings.Add("Text", bsHeader, "MacchinaTipoProdotto", True, DataSourceUpdateMode.Never, String.Empty)
                txtTipo.DataBindings.Add("Text", bsHeader, "MacchinaTipo", True, DataSourceUpdateMode.Never, String.Empty)
                ' The revision date is formatted as day/month/year, for example a value of 5 March
                ' 2021 shows as "05/03/2021". Nulls show as an empty string.
                txtdtRevisione.DataBindings.Add("Text", bsHeader, "dtRevisione", True, DataSourceUpdateMode.Never, String.Empty, "dd/MM/yyyy")
                txtRevisione.DataBindings.Add("Text", bsHeader, "MacchinaRevisione", True, DataSourceUpdateMode.Never, String.Empty)
                txtAnno.DataBindings.Add("Text", bsHeader, "MacchinaAnno", True, DataSourceUpdateMode.Never, String.Empty)

                ' This binding, unlike its neighbours, has formatting turned off, so the firm name
                ' is shown without format conversion.
                txtRagioneSociale.DataBindings.Add("Text", bsHeader, "AziendaRagionesociale", False, DataSourceUpdateMode.Never, String.Empty)
                txtPIVA.DataBindings.Add("Text", bsHeader, "AziendaPIVA", True, DataSourceUpdateMode.Never, String.Empty)
                txtIndirizzo.DataBindings.Add("Text", bsHeader, "AziendaIndirizzo", True, DataSourceUpdateMode.Never, String.Empty)
                txtCitta.DataBindings.Add("Text", bsHeader, "AziendaCitta", True, DataSourceUpdateMode.Never, String.Empty)
                txtCAP.DataBindings.Add("Text", bsHeader, "AziendaCAP", True, DataSourceUpdateMode.Never, String.Empty)
                txtProvincia.DataBindings.Add("Text", bsHeader, "AziendaProvincia", True, DataSourceUpdateMode.Never, String.Empty)
                txtNazione.DataBindings.Add("Text", bsHeader, "AziendaNazione", True, DataSourceUpdateMode.Never, String.Empty)

            End If

            Return IsBound

        End Function

        ''' <summary>
        ''' With no object loaded, the title is just the localized document name. Once a GUID is
        ''' set, CI becomes the prefix: CI "M-12" gives the tooltip "M-12 (&lt;full title&gt;)" and
        ''' the tab text "M-12 (&lt;localized Dichiarazione&gt;)".
        ''' </summary>
        Protected Overrides Sub proUpdateTitle()

            Dim sTitle As String = BaseApp.GetString("Dichiarazione di Incorporazione (UE) quasi-macchine")

            If (Parameters.ObjectGUID <> Guid.Empty) Then

                Dim sFormat As String = "{0} ({1})"
                MyBase.ToolTipText = String.Format(sFormat, CI, sTitle)
                sTitle = String.Format(sFormat, CI, BaseApp.GetString("Dichiarazione"))

            End If

            Me.Text = sTitle
            MyBase.TabText = sTitle

        End Sub

        ''' <summary>
        ''' The base class is tried first. Only if it fails is the FascicoloTecnico node with the
        ''' same GUID asked to become visible. Any exception is logged and false is returned,
        ''' because bRet is still false whenever the base call or the fallback throws.
        ''' </summary>
        Protected Overrides Function proEnsureVisibleInTree() As Boolean

            Dim bRet As Boolean = False

            Try

                bRet = MyBase.proEnsureVisibleInTree()
                If (Not bRet) Then

                    bRet = FormManager.FormManager(Of Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Parameters.ObjectGUID, False, False)

                End If

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

            Return bRet

        End Function

        ''' <summary>
        ''' Raises event 11350 with CI as its argument, and returns whatever the event manager
        ''' returns.
        ''' </summary>
        Protected Overrides Function proERRUnsaved() As Boolean

            Return BaseApp.Current.EventMan.Generate(11350, New String() {CI})

        End Function

        ''' <summary>
        ''' The message event is chosen by failure kind: no exception gives 11345,
        ''' DBConcurrencyException gives 11347, and any other exception gives 11346. Each receives
        ''' CI as its argument.
        ''' </summary>
        Protected Overrides Function proErrUpdateItem(ByVal ex As Exception) As Boolean

            Dim bRet As Boolean

            If (ex Is Nothing) Then

                bRet = BaseApp.Current.EventMan.Generate(11345, New String() {CI})

            ElseIf (TypeOf ex Is DBConcurrencyException) Then

                bRet = BaseApp.Current.EventMan.Generate(11347, ex, New String() {CI})

            Else

                bRet = BaseApp.Current.EventMan.Generate(11346, ex, New String() {CI})

            End If

            Return bRet

        End Function

        ''' <summary>
        ''' comComponenti binds its SelectedValue and writes back on every change. A DBNull field
        ''' shows as CByte(0), so the combo can map it to a list value. Every other control goes
        ''' through the base binding.
        ''' </summary>
        Protected Overrides Sub proBindingControl(ByVal ctrl As Control, ByVal sCampo As String, ByRef bs As BindingSource)

            If (ctrl Is comComponenti) Then

                Dim oBinding As New Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, CByte(0))
                proBindControl(ctrl, sCampo, oBinding)

            Else

                MyBase.proBindingControl(ctrl, sCampo, bs)

            End If

        End Sub

        ''' <summary>
        ''' Two database revision checks must both pass. 57 is checked only when 52 has already
        ''' succeeded.
        ''' </summary>
        Public Overrides Function ControllaCondizioni() As Boolean

            Dim bRet As Boolean = BaseApp.Current.EventMan.DBRevisionCheck(52)

            If (bRet) Then

                bRet = BaseApp.Current.EventMan.DBRevisionCheck(57)

            End If

            Return bRet

        End Function

        ''' <summary>
        ''' For authorizations 12354 and 12374, controls are enabled when the value for the company,
        ''' the project or the object itself equals 255. All three are evaluated because Or does not
        ''' short-circuit. Any other authorization uses the base rule.
        ''' </summary>
        Public Overrides Sub AbilitaControlli()

            Dim oAut As clAutorizzazioneUtente = AutorizzazioneUtente

            If (oAut.ID = 12354 Or oAut.ID = 12374) Then

                If (CInt(oAut.ValorePerGUID(GUIDP_Azienda)) = 255 Or CInt(oAut.ValorePerGUID(GUIDP_Progetto)) = 255 Or CInt(oAut.ValorePerGUID(Parameters.ObjectGUID)) = 255) Then

                    EnableControls = True

                Else

                    EnableControls = False

                End If

            Else

                MyBase.AbilitaControlli()

            End If

        End Sub

#End Region

#Region "metodi eventi form"

        ''' <summary>
        ''' Sets the tables filled on sync. Header, requirement and norm data are loaded alongside
        ''' the document so the preview and header fields can be built from the same dataset.
        ''' </summary>
        Private Sub frmDocDFDF3_eSync(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eSync

            e.Command.ChildTables.Add("FascicoloTecnico")
            e.Command.ChildTables.Add("Norma")
            e.Command.ChildTables.Add("Requisito")
            e.Command.ChildTables.Add("MacchinaRequisitiConformiView")
            e.Command.ChildTables.Add("ReportHeaderViewer")

        End Sub

        ''' <summary>
        ''' After data arrives, the docFTDF row is looked up by object GUID and its parent becomes
        ''' SelectedDocument. This must happen before the preview, because priViewRTF reads
        ''' LocalizzazioneDocumento, which the setter fills.
        ''' </summary>
        Private Sub frmDocDFDF3_eAfterSync(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterSync

            If (ConsumerDataSource IsNot Nothing AndAlso TypeOf (ConsumerDataSource) Is cemfuDataSet) Then

                Dim cs = CType(ConsumerDataSource, cemfuDataSet)
                Dim objRow As cemfuDataSet.docFTDFRow = cs.docFTDF.FindByGUID(Parameters.ObjectGUID)
                If (objRow IsNot Nothing) Then
                    SelectedDocument = objRow.FascicoloTecnicoRow
                    priViewTabMandatario(objRow)
                    priViewRTF(objRow)
                End If

            End If

        End Sub

        ''' <summary>
        ''' Commits any edit still pending in the FascicoloTecnico bindings into the row. Without
        ''' it, the last typed value could be missing from the save.
        ''' </summary>
        Private Sub frmDocDFDF3_eBeforeUpdate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.eBeforeUpdate

            bsFascicoloTecnico.EndEdit()

        End Sub

        ''' <summary>
        ''' Only FascicoloTecnico and Norma are saved back. The other synced tables are for display
        ''' and preview only.
        ''' </summary>
        Private Sub frmDocDFDF3_eUpdate(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eUpdate

            e.Command.ChildTables.Add("FascicoloTecnico")
            e.Command.ChildTables.Add("Norma")

        End Sub

        ''' <summary>
        ''' Compares the saved row against the values cached when it was selected. A missing
        ''' localisation counts as "IT" and a present one is trimmed and upper-cased, so " en " is
        ''' compared as "EN".
        ''' </summary>
        Private Sub frmDocDFDF3_eAfterUpdate(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate

            If (SelectedDocument IsNot Nothing) Then

                Dim sTmpCI As String = If(SelectedDocument.IsCINull, String.Empty, SelectedDocument.CI)
                Dim sTmpLocalizzazione As String = If(SelectedDocument.IsLocalizzazioneNull, "IT", SelectedDocument.Localizzazione.Trim.ToUpperInvariant)
                Dim sTmpRevisione As String = If(SelectedDocument.IsRevisioneNull, String.Empty, SelectedDocument.Revisione)
                If ((sTmpCI <> sCI) Or (sTmpLocalizzazione <> LocalizzazioneDocumento) Or (sTmpRevisione <> RevisioneDocumento)) Then

                    ' Reassigning the same row re-runs the setter, which refreshes the cached CI,
                    ' localisation and revision. The reload is then raised for the
                    ' FascicoloTecnico object so other views can pick up the change.
                    Me.SelectedDocument = Me.SelectedDocument
                    FormManager.FormManager.Current.OnReload("FascicoloTecnico", Parameters.ObjectGUID)

                End If

            End If

        End Sub

        ''' <summary>
        ''' Sets up the image checkbox and the optional components combo from the header row of this
        ''' document. It does nothing when the document or its header row is absent.
        ''' </summary>
        Private Sub frmDocDFDF3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            If (ConsumerDataSource IsNot Nothing AndAlso TypeOf (ConsumerDataSource) Is cemfuDataSet) Then

                Dim cs As cemfuDataSet = ConsumerDataSource
                Dim objRow As cemfuDataSet.docFTDFRow = cs.docFTDF.FindByGUID(Parameters.ObjectGUID)
                If (objRow IsNot Nothing) Then

                    Dim objMacchinaRow As cemfuDataSet.ReportHeaderViewerRow = cs.ReportHeaderViewer.FindByDocGUID(objRow.GUID)

                    If (objMacchinaRow IsNot Nothing) Then

                        If (Not objMacchinaRow.IsMacchinaLogoGUIDNull) Then

                            ' The handler is detached before Checked is set, so this initial state
                            ' does not fire priEditFlagAllegaImmagine and a preview refresh. It is
                            ' reattached only when editing is enabled.
                            RemoveHandler cheflAllegaImmagine.CheckedChanged, AddressOf cheflAllegaImmagine_CheckedChanged
                            cheflAllegaImmagine.Text = BaseApp.GetString("Allega immagine presente nelle proprietà della macchina")
                            cheflAllegaImmagine.Checked = True
                            cheflAllegaImmagine.Enabled = EnableControls
                            gMacchinaLogoGUID = objMacchinaRow.MacchinaLogoGUID
                            If (EnableControls) Then AddHandler cheflAllegaImmagine.CheckedChanged, AddressOf cheflAllegaImmagine_CheckedChanged

                        Else

                            ' With no logo, the checkbox is unchecked and disabled with its
                            ' handler detached, and the remembered GUID is cleared, so toggling
                            ' cannot restore a stale logo.
                            RemoveHandler cheflAllegaImmagine.CheckedChanged, AddressOf cheflAllegaImmagine_CheckedChanged
                            cheflAllegaImmagine.Text = BaseApp.GetString("Nessuna immagine presente nelle proprietà della macchina")
                            cheflAllegaImmagine.Checked = False
                            cheflAllegaImmagine.Enabled = False
                            gMacchinaLogoGUID = Guid.Empty

                        End If

                        ' The machine GUID taken from the header applies only when no GUIDP value
                        ' was passed in through ExtraParameters.
                        If Me.GUIDP_Macchina = Guid.Empty Then

                            Me.GUIDP_Macchina = objMacchinaRow.MacchinaGUID

                        End If

                        Dim bFlag As Boolean

                        bFlag = objMacchinaRow.IsflAllegatoIVNull Or (objMacchinaRow.IsflAllegatoIVNull = False AndAlso objMacchinaRow.flAllegatoIV = True)

                        ' Only when flLinea is set: the reset button gets a different icon, and
                        ' comComponenti is filled from the locale table StatoComponentiDCF and
                        ' bound to the Componenti field of bsOggetto.
                        If objMacchinaRow.IsflLineaNull = False AndAlso objMacchinaRow.flLinea = True Then

                            tbrReset.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrResetMa1s24
                            bsStatoComponenti.DataSource = BaseApp.Current.LocaleDataSet
                            bsStatoComponenti.DataMember = "StatoComponentiDCF"
                            comComponenti.DisplayMember = "DS"
                            comComponenti.ValueMember = "Value"
                            comComponenti.DataSource = bsStatoComponenti
                            comComponenti.Enabled = EnableControls
                            proBindingControl(comComponenti, "Componenti", bsOggetto)

                        End If

                    End If

                End If

            End If

        End Sub

        ''' <summary>
        ''' Detaches the handler added in Init.
        ''' </summary>
        Private Sub frmDocDFDF3_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed

            If (ReportManager IsNot Nothing) Then

                RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

            End If

        End Sub

#End Region

#Region "metodi classe"

        ''' <summary>
        ''' Subscribed and unsubscribed in the EnableControls setter, so field changes are handled
        ''' only while the form is editable. A change to flMandatario re-applies the read-only state
        ''' of the mandatary fields.
        ''' </summary>
        Private Sub frmDocDFDF3_eChangedFieldValue( _
                                                        ByVal sender As Object, _
                                                        ByVal e As Framework.UI.Data.FieldValueCancelEventArgs _
                  )

            Dim sFieldName As String = e.Field

            Select Case sFieldName

                Case "flMandatario"

                    priViewTabMandatario()

            End Select

        End Sub

        Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, _
                                            ByVal e As PrepareDataForReportCancelEventArgs)

            Dim oDataSet As DataSet = CType(BaseApp.Current, CEMApp).LocalReportDataSource
            Dim oTbl As DataTable = If(oDataSet.Tables.Contains("ReportDF3"), oDataSet.Tables("ReportDF3"), Nothing)
            Dim oTblFormule As DataTable = If(oDataSet.Tables.Contains("LocalReportFormula"), oDataSet.Tables("LocalReportFormula"), Nothing)

            If (oTblFormule IsNot Nothing) Then

                ReportManager.ReportParameter(enDefaultReportParameters.LocaleReportDataSource.ToString) = oTblFormule
                ReportManager.ReportParameter(enDefaultReportParameters.ReportLocaleVBFunction.ToString) = "{@ReportLocale}"

                If (Me.LocalizzazioneDocumento <> "IT") Then

                    If (oTbl IsNot Nothing) Then

                        ' True when BaseApp supports the document's localisation as is. This
                        ' selects which event (11333 or 11332) the next check raises if DF3 does
                        ' not support it.
                        Dim bFlagTranslateMacroSection As Boolean = (BaseApp.Current.GetSupportedLocalisation(Me.LocalizzazioneDocumento, "BaseApp") = Me.LocalizzazioneDocumento)
                        'Test localizzazione supportata

                        If (BaseApp.Current.GetSupportedLocalisation(Me.LocalizzazioneDocumento, "DF3", _
                                                                         If(bFlagTranslateMacroSection, 11333, 11332), _
                                                                         New String() {e.ReportTitle}) <> Me.LocalizzazioneDocumento) Then

                            ' The localisation is not supported for DF3, so the user is asked. Yes
                            ' translates, Cancel stops the report, and any other answer lets the
                            ' report run untranslated.
                            Dim oRes As Log.enMsgBoxResult = BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
                            Dim bTranslateTheRest As Boolean = False

                            If (oRes = Log.enMsgBoxResult.Yes) Then

                                'Vado con le traduzioni.
                                bTranslateTheRest = False

                                ' The second call uses And, which does not short-circuit, so both
                                ' tables are always translated. The preview is refreshed only when
                                ' both succeed.
                                bTranslateTheRest = Me.TranslateMe(oTblFormule, Me.LocalizzazioneDocumento)

                                bTranslateTheRest = Me.TranslateMe(oTbl, Me.LocalizzazioneDocumento) And bTranslateTheRest

                            ElseIf (oRes = Log.enMsgBoxResult.Cancel) Then

                                e.Cancel = True

                            End If

                            If (bTranslateTheRest = True) Then

                                Dim sDF3Id As String = Me.LocalizzazioneDocumento
                                priViewRTF()

                            End If

                        End If

                    End If

                End If

            End If

        End Sub

        ''' <summary>
        ''' Handles all four selection buttons. RESS opens the requirements selector on the RESS
        ''' column. The others open the norms selector on the column mapped from the sender:
        ''' NormeTDS, NormeNDS or Legislazione.
        ''' </summary>
        Private Sub buNorme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buLegislazione.Click, buRESS.Click, buNormeT.Click, buNormeN.Click

            Dim cs As cemfuDataSet = ConsumerDataSource
            Dim objRow As cemfuDataSet.docFTDFRow = cs.docFTDF.FindByGUID(Parameters.ObjectGUID)

            If (objRow IsNot Nothing) Then

                If (sender Is buRESS) Then

                    Dim frmSel As New Core.frmToolRequisiti

                    ' Commits pending edits from bsOggetto first, so the selector works against
                    ' the current row values.
                    bsOggetto.EndEdit()

                    frmSel.DataSource = cs
                    frmSel.NormaGUID = If(objRow.IsGUID_NormaNull, Guid.Empty, objRow.GUID_Norma)
                    frmSel.flDiscardChanges = True

                    ' The current value seeds the dialog. On OK an empty selection stores null, so
                    ' clearing all choices removes the value rather than storing "".
                    frmSel.SelezioneIniziale = If(objRow.IsRESSNull, String.Empty, objRow.RESS)

                    If (frmSel.ShowDialog(Me) = DialogResult.OK) Then

                        Dim sSelection As String = frmSel.SelezioneRitorno

                        If String.IsNullOrEmpty(sSelection) Then

                            objRow.SetRESSNull()

                        Else

                            objRow.RESS = sSelection

                        End If

                    End If
                    ' A form shown with ShowDialog is not disposed on close, so it is disposed
                    ' explicitly after each use, whatever the dialog result.
                    frmSel.Dispose()

                Else

                    Dim frmSel As New Core.frmToolNorme()
                    Dim sFieldName As String = String.Empty

                    If (sender Is buNormeT) Then

                        sFieldName = "NormeTDS"

                    ElseIf (sender Is buNormeN) Then

                        sFieldName = "NormeNDS"

                    ElseIf (sender Is buLegislazione) Then

                        sFieldName = "Legislazione"

                    End If

                    bsOggetto.EndEdit()

                    frmSel.DataSource = cs
                    frmSel.MacchinaGUID = Me.GUIDP_Macchina
                    frmSel.flDiscardChanges = True

                    ' The column is accessed by name. A null value seeds the dialog with "" and
                    ' any other value with its ToString.
                    frmSel.SelezioneIniziale = If(objRow.IsNull(sFieldName), String.Empty, objRow(sFieldName).ToString)

                    If (frmSel.ShowDialog(Me) = DialogResult.OK) Then

                        Dim sSelection As String = frmSel.SelezioneRitorno

                        If String.IsNullOrEmpty(sSelection) Then

                            objRow(sFieldName) = DBNull.Value

                        Else

                            objRow(sFieldName) = sSelection

                        End If

                    End If
                    frmSel.Dispose()

                End If

            End If

        End Sub

        ''' <summary>
        ''' Attached in InitializeMoreComponent. It switches to tab P3, raises event 11341 and shows
        ''' it as a question. Only Yes resets. If the reset fails, the event queued by
        ''' priResetMacchina's catch is displayed.
        ''' </summary>
        Private Sub tbrReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


            T1.SelectedTab = P3
            BaseApp.Current.EventMan.Generate(11341, New String() {CI})

            If (BaseApp.Current.EventMan.Display() = Log.enMsgBoxResult.Yes) Then

                If Not (priResetMacchina()) Then

                    BaseApp.Current.EventMan.Display()

                End If

            End If

        End Sub

        ''' <summary>
        ''' Only the item at index 1 makes txtMacchine editable. Any other index, including -1 for
        ''' no selection, makes it read-only and disabled.
        ''' </summary>
        Private Sub comComponenti_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            Me.txtMacchine.ReadOnly = Not (Me.comComponenti.SelectedIndex = 1)
            Me.txtMacchine.Enabled = Not Me.txtMacchine.ReadOnly

        End Sub

        ''' <summary>
        ''' Updates the header row's logo first, so the preview rebuilt next reflects the new
        ''' checkbox state.
        ''' </summary>
        Private Sub cheflAllegaImmagine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

            priEditFlagAllegaImmagine()
            priViewRTF()

        End Sub

        ''' <summary>
        ''' Looks up the current docFTDF row by object GUID. It returns false when the dataset or
        ''' the row is absent.
        ''' </summary>
        Private Function priViewRTF() As Boolean

            Dim bRet As Boolean = False

            If (ConsumerDataSource IsNot Nothing AndAlso TypeOf (ConsumerDataSource) Is cemfuDataSet) Then

                Dim objRow As cemfuDataSet.docFTDFRow = CType(ConsumerDataSource, cemfuDataSet).docFTDF.FindByGUID(Parameters.ObjectGUID)
                If (objRow IsNot Nothing) Then

                    bRet = priViewRTF(objRow)

                End If

            End If

            Return bRet

        End Function

        ''' <summary>
        ''' Renders the row to RTF with clDFPreviewRTF in the document's localisation and replaces
        ''' the preview text. Any exception is logged and false is returned.
        ''' </summary>
        Private Function priViewRTF(ByVal rowDF As cemfuDataSet.docFTDFRow) As Boolean

            Dim bRet As Boolean = False

            Try

                If (rowDF IsNot Nothing) Then

                    Dim oPreview As New clDFPreviewRTF(Of cemfuDataSet.docFTDFRow)
                    oPreview.Localizzazione = LocalizzazioneDocumento
                    rtfText.Rtf = oPreview.ToFormattedString(rowDF)
                    bRet = True

                End If

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append(ex)
                bRet = False

            End Try

            Return bRet

        End Function

        ''' <summary>
        ''' Casts ConsumerDataSource without a type check, unlike priViewRTF, so it expects the
        ''' cemfuDataSet created in Init.
        ''' </summary>
        Private Sub priViewTabMandatario()

            Dim objRow As cemfuDataSet.docFTDFRow = CType(ConsumerDataSource, cemfuDataSet).docFTDF.FindByGUID(Parameters.ObjectGUID)
            If (objRow IsNot Nothing) Then

                priViewTabMandatario(objRow)

            End If

        End Sub

        Private Sub priViewTabMandatario(ByVal rowDF As cemfuDataSet.docFTDFRow)

            ' Editable only when flMandatario is non-null and true. For example, a null flag gives
            ' read-only. Even a true flag is overridden to read-only when the form's controls are
            ' disabled.
            Dim bReadOnly As Boolean = Not (Not rowDF.IsflMandatarioNull AndAlso rowDF.flMandatario)

            If (Not bReadOnly AndAlso Not EnableControls) Then

                bReadOnly = True

            End If

            txtUteCap.ReadOnly = bReadOnly
            txtUteCitta.ReadOnly = bReadOnly
            txtUteIndirizzo.ReadOnly = bReadOnly
            txtUteNazione.ReadOnly = bReadOnly
            txtUteNome.ReadOnly = bReadOnly
            txtUteProvincia.ReadOnly = bReadOnly

        End Sub

        ''' <summary>
        ''' Keeps the header row's logo GUID in step with the checkbox. Checked restores the
        ''' remembered GUID if the row has none. Unchecked saves the row's GUID and then nulls it.
        ''' AcceptChanges follows each change, so the row does not carry it as a pending change.
        ''' </summary>
        Private Sub priEditFlagAllegaImmagine()

            Try

                Dim objMacchinaRow As cemfuDataSet.ReportHeaderViewerRow = CType(ConsumerDataSource, cemfuDataSet).ReportHeaderViewer.FindByDocGUID(Parameters.ObjectGUID)

                If (objMacchinaRow IsNot Nothing) Then

                    If (cheflAllegaImmagine.Checked) Then

                        If (objMacchinaRow.IsMacchinaLogoGUIDNull AndAlso gMacchinaLogoGUID <> Guid.Empty) Then

                            objMacchinaRow.MacchinaLogoGUID = gMacchinaLogoGUID
                            objMacchinaRow.AcceptChanges()

                        End If

                    ElseIf (Not objMacchinaRow.IsMacchinaLogoGUIDNull) Then

                        gMacchinaLogoGUID = objMacchinaRow.MacchinaLogoGUID
                        objMacchinaRow.SetMacchinaLogoGUIDNull()
                        objMacchinaRow.AcceptChanges()

                    End If

                End If

            Catch ex As Exception

                BaseApp.Current.EventMan.Generate(ex)

            End Try

        End Sub

        ''' <summary>
        ''' Refills ReportHeaderViewer for this document with the "SyncReportHeaderViewer" command,
        ''' re-applies the logo checkbox state, then copies Matricola, Uso and DenoCommerciale from
        ''' the machine into the document row. It returns false, after raising the exception as an
        ''' event, on any failure.
        ''' </summary>
        Private Function priResetMacchina() As Boolean

            Dim bRet As Boolean = False

            Try

                Dim oDataObject As Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)("ReportHeaderViewer")

                ' The command is disposed by Using once Fill has merged the fresh header rows into
                ' the dataset.
                Using oCommand As New DataObjectCommand("SyncReportHeaderViewer", Parameters.ObjectGUID, New String() {"ReportHeaderViewer"})

                    oDataObject.Fill(ConsumerDataSource, oCommand)

                End Using

                If (ConsumerDataSource IsNot Nothing AndAlso TypeOf (ConsumerDataSource) Is cemfuDataSet) Then

                    Dim cs As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
                    Dim objRow As cemfuDataSet.docFTDFRow = cs.docFTDF.FindByGUID(Parameters.ObjectGUID)
                    Dim objMacchinaRow As cemfuDataSet.ReportHeaderViewerRow = cs.ReportHeaderViewer.FindByDocGUID(objRow.GUID)

                    If (Not objMacchinaRow.IsMacchinaLogoGUIDNull) Then

                        ' Same checkbox setup as in Load, repeated because the refilled header may
                        ' now have or lack a logo.
                        RemoveHandler cheflAllegaImmagine.CheckedChanged, AddressOf cheflAllegaImmagine_CheckedChanged
                        cheflAllegaImmagine.Text = BaseApp.GetString("Allega immagine presente nelle proprietà della macchina")
                        cheflAllegaImmagine.Checked = True
                        cheflAllegaImmagine.Enabled = EnableControls
                        gMacchinaLogoGUID = objMacchinaRow.MacchinaLogoGUID
                        If (EnableControls) Then AddHandler cheflAllegaImmagine.CheckedChanged, AddressOf cheflAllegaImmagine_CheckedChanged

                    Else

                        RemoveHandler cheflAllegaImmagine.CheckedChanged, AddressOf cheflAllegaImmagine_CheckedChanged
                        cheflAllegaImmagine.Text = BaseApp.GetString("Nessuna immagine presente nelle proprietà della macchina")
                        cheflAllegaImmagine.Checked = False
                        cheflAllegaImmagine.Enabled = False
                        gMacchinaLogoGUID = Guid.Empty

                    End If

                    If (objRow IsNot Nothing AndAlso objMacchinaRow IsNot Nothing) Then

                        ' Each of the three values is copied, or the target is set to null when
                        ' the machine has none, so stale document values are not kept.
                        If (Not objMacchinaRow.IsMacchinaMatricolaNull) Then
                            objRow.Matricola = objMacchinaRow.MacchinaMatricola
                        Else
                            objRow.SetMatricolaNull()
                        End If

                        If (Not objMacchinaRow.IsMacchinaUsoNull) Then
                            objRow.Uso = objMacchinaRow.MacchinaUso
                        Else
                            objRow.SetUsoNull()
                        End If

                        If (Not objMacchinaRow.IsDenoCommercialeNull) Then
                            objRow.DenoCommerciale = objMacchinaRow.DenoCommerciale
                        Else
                            objRow.SetDenoCommercialeNull()
                        End If

                        ' Makes the bound controls re-read the current rows, which were changed
                        ' directly rather than through the bindings.
                        bsHeader.ResetCurrentItem()
                        bsOggetto.ResetCurrentItem()

                    End If

                End If

                bRet = True

            Catch ex As Exception

                BaseApp.Current.EventMan.Generate(ex)
                bRet = False

            End Try

            Return bRet

        End Function

#End Region

#Region "costruttore"

        ''' <summary>
        ''' The child order is set after designer initialization: panMain at index 0 (front), then
        ''' barMain, then barMenu. Runtime-only setup is skipped in design mode.
        ''' </summary>
        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Controls.SetChildIndex(Me.panMain, 0)
            Controls.SetChildIndex(Me.barMain, 1)
            Controls.SetChildIndex(Me.barMenu, 2)

            If (Not BaseApp.DesignMode) Then

                BaseApp.FixDefaultFont(Controls)

                InitializeMoreComponent()

            End If

        End Sub

        ''' <summary>
        ''' Builds the controls the designer does not create. Layout is suspended throughout, and
        ''' the Finally block resumes it even if a step throws. Exceptions are logged rather than
        ''' raised.
        ''' </summary>
        Private Sub InitializeMoreComponent()

            Me.SuspendLayout()

            Try

                Dim oResource As New ComponentModel.ComponentResourceManager(GetType(frmDocDFDF3))
                tbrReset = New ToolStripButton()
                tbrReset.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrResetMa2s24
                tbrReset.MergeAction = MergeAction.Insert
                ' Inserted at position 1 of barMain. MergeAction.Insert at index 16 sets where the
                ' button lands when this tool strip is merged into another.
                tbrReset.MergeIndex = 16
                tbrReset.TextImageRelation = TextImageRelation.ImageAboveText
                tbrReset.Name = "tbrReset"
                tbrReset.Text = BaseApp.GetString("Re-imposta macchina")
                AddHandler tbrReset.Click, AddressOf Me.tbrReset_Click
                barMain.Items.Insert(1, tbrReset)

                Dim sTip As String = String.Format("({0})", BaseApp.GetString("Data documento"))
                ' If the native cue banner cannot be applied to comDtDoc, a custom-paint overlay
                ' draws the same "(Data documento)" shadow text instead.
                If cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtDoc, sTip) = False Then

                    cusdtDoc = New ucCustomPaintTextBox(Me.comDtDoc)
                    cusdtDoc.ShadowText = sTip

                End If

                rtfText = New ExtendedRichTextBox
                rtfText.Dock = DockStyle.Fill
                rtfText.BorderStyle = BorderStyle.None
                ' The preview is read-only and ignores keyboard shortcuts. HideSelection False
                ' keeps a selection visible while focus is elsewhere.
                rtfText.HideSelection = False
                rtfText.ShortcutsEnabled = False
                rtfText.ReadOnly = True
                Me.panPreview.Controls.Add(rtfText)
                Me.panPreview.Controls.SetChildIndex(rtfText, 0)

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

                Me.ResumeLayout(False)
                Me.PerformLayout()

            End Try

        End Sub

#End Region

#Region "proprietà"

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Protected Overrides ReadOnly Property FactoryConfiguration As String

            Get

                Return "cemfu.sqlclient"

            End Get

        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Protected Overrides ReadOnly Property FactoryDataPath As String

            Get

                Return My.Application.Info.DirectoryPath

            End Get

        End Property

        ''' <summary>
        ''' Also used by Init to build the report name, so changing it changes which report is
        ''' loaded.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides ReadOnly Property DataMemberTable As String

            Get

                Return "DOCFTDF"

            End Get

        End Property

        ''' <summary>
        ''' Returns the cached CI when non-empty. Otherwise it asks the base class for the CI of the
        ''' FascicoloTecnico table.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property CI As String

            Get

                If (Not String.IsNullOrEmpty(sCI)) Then

                    Return sCI

                End If

                Return Me.CI("FascicoloTecnico")

            End Get

            Protected Set(ByVal value As String)

                sCI = value

            End Set

        End Property

        ''' <summary>
        ''' Besides storing the value, three keys also set the matching GUID property: "GUIDP" for
        ''' the machine, "GUIDP_AZIENDA" and "GUIDP_PROGETTO". A Guid value is taken as is and a
        ''' String value is parsed with New Guid, which throws on a malformed string. Nothing and
        ''' other types leave the GUID unchanged.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Default Public Overrides Property ExtraParameters(ByVal sKey As String) As Object

            Get

                Return MyBase.ExtraParameters(sKey)

            End Get

            Set(ByVal value As Object)

                MyBase.ExtraParameters(sKey) = value

                If (sKey = "GUIDP") And Not (value Is Nothing) Then

                    If (TypeOf value Is Guid) Then

                        GUIDP_Macchina = CType(value, Guid)

                    ElseIf (TypeOf value Is String) Then

                        GUIDP_Macchina = New Guid(CStr(value))

                    End If

                ElseIf (sKey = "GUIDP_AZIENDA") And Not (value Is Nothing) Then

                    If (TypeOf value Is Guid) Then

                        GUIDP_Azienda = CType(value, Guid)

                    ElseIf (TypeOf value Is String) Then

                        GUIDP_Azienda = New Guid(CStr(value))

                    End If

                ElseIf (sKey = "GUIDP_PROGETTO") And Not (value Is Nothing) Then

                    If (TypeOf value Is Guid) Then

                        GUIDP_Progetto = CType(value, Guid)

                    ElseIf (TypeOf value Is String) Then

                        GUIDP_Progetto = New Guid(CStr(value))

                    End If

                End If

            End Set

        End Property

        ''' <summary>
        ''' Computed once and cached. For user roles 1 and 2, relations are loaded and authorization
        ''' 12354 is used, with 255 granted on the company GUID for role 2 or on the project GUID
        ''' for role 1. Other roles use 12305. If the lookup yields nothing, the base minimum
        ''' applies.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta As clAutorizzazioneUtente

            Get

                If (cAutMin Is Nothing) Then

                    If (clUtente.CurrentUser.Ruolo = CType(2, enRuoliUtente) Or clUtente.CurrentUser.Ruolo = CType(1, enRuoliUtente)) Then

                        MyBase.proLoadRelazioni()
                        cAutMin = clUtente.LibreriaAutorizzazioni(12354)

                        If cAutMin IsNot Nothing AndAlso (clUtente.CurrentUser.Ruolo = CType(2, enRuoliUtente)) Then

                            cAutMin.ValorePerGUID(GUIDP_Azienda) = CType(255, enValoreAutorizzazione)

                        ElseIf cAutMin IsNot Nothing Then

                            cAutMin.ValorePerGUID(GUIDP_Progetto) = CType(255, enValoreAutorizzazione)

                        End If

                    Else

                        cAutMin = clUtente.LibreriaAutorizzazioni(12305)

                    End If

                End If

                If (cAutMin Is Nothing) Then

                    cAutMin = MyBase.AutorizzazioneMinimaRichiesta

                End If

                Return cAutMin

            End Get

        End Property

        ''' <summary>
        ''' For roles 1 and 2 with authorization 12354 or 12374 whose value on this object is 0,
        ''' relations are loaded. If the company or project value is 255 and an object is loaded,
        ''' the object GUID is given 255 too, before the base setter stores the authorization.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property AutorizzazioneUtente As clAutorizzazioneUtente

            Get

                Return MyBase.AutorizzazioneUtente

            End Get

            Set(ByVal value As clAutorizzazioneUtente)

                If (clUtente.CurrentUser.Ruolo = CType(1, enRuoliUtente) Or clUtente.CurrentUser.Ruolo = CType(2, enRuoliUtente)) _
                    AndAlso (value.ID = 12354 Or value.ID = 12374) _
                    AndAlso value.ValorePerGUID(Parameters.ObjectGUID) = CType(0, enValoreAutorizzazione) Then

                    proLoadRelazioni()

                    If (CInt(value.ValorePerGUID(GUIDP_Azienda)) = 255 Or CInt(value.ValorePerGUID(GUIDP_Progetto)) = 255) _
                        AndAlso Parameters.ObjectGUID <> Guid.Empty Then

                        value.ValorePerGUID(Parameters.ObjectGUID) = CType(255, enValoreAutorizzazione)

                    End If

                End If

                MyBase.AutorizzazioneUtente = value

            End Set

        End Property

        ''' <summary>
        ''' Besides the base flag, this sets the editable fields, the selection buttons, the flag
        ''' checkboxes and the reset button (once it exists), and it subscribes to field changes
        ''' only while editing is allowed.
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property EnableControls As Boolean

            Get

                Return MyBase.EnableControls

            End Get

            Set(ByVal value As Boolean)

                MyBase.EnableControls = value

                txtFascicoloTecnicoCI.ReadOnly = Not value
                txtFascicoloTecnicoDS.ReadOnly = Not value
                txtFascicoloTecnicoRevisione.ReadOnly = Not value
                comFascicoloTecnicoLocalizzazione.Enabled = False

                buRESS.Enabled = value
                buNormeN.Enabled = value
                buNormeT.Enabled = value
                buLegislazione.Enabled = value
                cheFlMandatario.Enabled = value
                cheFlConforme.Enabled = value

                If (tbrReset IsNot Nothing) Then

                    tbrReset.Enabled = value

                End If

                If (value) Then

                    ' Removing before adding keeps a single subscription when the property is set
                    ' to True more than once.
                    RemoveHandler Me.eChangedFieldValue, AddressOf frmDocDFDF3_eChangedFieldValue
                    AddHandler Me.eChangedFieldValue, AddressOf frmDocDFDF3_eChangedFieldValue

                Else

                    RemoveHandler Me.eChangedFieldValue, AddressOf frmDocDFDF3_eChangedFieldValue

                End If

            End Set

        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property GUIDP_Macchina As Guid

            Get

                Return gGUIDP_Macchina

            End Get

            Protected Set(ByVal value As Guid)

                gGUIDP_Macchina = value

            End Set

        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property GUIDP_Progetto As Guid

            Get

                Return gGUIDP_Progetto

            End Get

            Protected Set(ByVal value As Guid)

                gGUIDP_Progetto = value

            End Set

        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property GUIDP_Azienda As Guid

            Get

                Return gGUIDP_Azienda

            End Get

            Protected Set(ByVal value As Guid)

                gGUIDP_Azienda = value

            End Set

        End Property

        ''' <summary>
        ''' Setting the row also refreshes the cached localisation (null becomes "IT", otherwise
        ''' trimmed and upper-cased), the CI and the revision. Nothing clears all three to "".
        ''' </summary>
        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property SelectedDocument As cemfuDataSet.FascicoloTecnicoRow

            Get

                Return rowSelectedDocument

            End Get

            Protected Set(ByVal value As cemfuDataSet.FascicoloTecnicoRow)

                rowSelectedDocument = value

                If (value IsNot Nothing) Then

                    LocalizzazioneDocumento = If(value.IsLocalizzazioneNull, "IT", value.Localizzazione.Trim.ToUpperInvariant)
                    CI = If(value.IsCINull, String.Empty, value.CI)
                    RevisioneDocumento = If(value.IsRevisioneNull, String.Empty, value.Revisione)

                Else

                    LocalizzazioneDocumento = String.Empty
                    CI = String.Empty
                    RevisioneDocumento = String.Empty

                End If

            End Set

        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property LocalizzazioneDocumento As String

            Get

                Return sLocalizzazioneDocumento

            End Get

            Protected Set(ByVal value As String)

                sLocalizzazioneDocumento = value

            End Set

        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property RevisioneDocumento As String

            Get

                Return sRevisioneDocumento

            End Get

            Protected Set(ByVal value As String)

                sRevisioneDocumento = value

            End Set

        End Property

#Region "ISupportsEdit"

        ''' <summary>
        ''' Copy and SelectAll are offered as soon as the preview box exists. The other edit
        ''' operations always report false and their methods do nothing.
        ''' </summary>
        Public ReadOnly Property CanCopy As Boolean Implements Menu.ISupportsEdit.CanCopy

            Get

                Return (rtfText IsNot Nothing)

            End Get

        End Property

        Public ReadOnly Property CanCut As Boolean Implements Menu.ISupportsEdit.CanCut

            Get

                Return False

            End Get

        End Property

        Public ReadOnly Property CanDelete As Boolean Implements Menu.ISupportsEdit.CanDelete

            Get

                Return False

            End Get

        End Property

        Public ReadOnly Property CanPaste As Boolean Implements Menu.ISupportsEdit.CanPaste

            Get

                Return False

            End Get

        End Property

        Public ReadOnly Property CanRedo As Boolean Implements Menu.ISupportsEdit.CanRedo

            Get

                Return False

            End Get

        End Property

        Public ReadOnly Property CanSelectAll As Boolean Implements Menu.ISupportsEdit.CanSelectAll

            Get

                Return (rtfText IsNot Nothing)

            End Get

        End Property

        Public ReadOnly Property CanShowProperties As Boolean Implements Menu.ISupportsEdit.CanShowProperties

            Get

                Return False

            End Get

        End Property

        Public ReadOnly Property CanUndo As Boolean Implements Menu.ISupportsEdit.CanUndo

            Get

                Return False

            End Get

        End Property

        ''' <summary>
        ''' Selects all the text first, so Copy always puts the whole preview on the clipboard
        ''' regardless of the user's selection.
        ''' </summary>
        Public Sub Copy() Implements Menu.ISupportsEdit.Copy

            If (rtfText IsNot Nothing) Then

                rtfText.SelectAll()
                rtfText.Copy()

            End If

        End Sub

        Public Sub Cut() Implements Menu.ISupportsEdit.Cut

        End Sub

        Public Sub Delete() Implements Menu.ISupportsEdit.Delete

        End Sub

        Public Sub Paste() Implements Menu.ISupportsEdit.Paste

        End Sub

        Public Sub Redo() Implements Menu.ISupportsEdit.Redo

        End Sub

        Public ReadOnly Property RedoVisible As Boolean Implements Menu.ISupportsEdit.RedoVisible

            Get

                Return False

            End Get
        End Property

        Public Sub SelectAll() Implements Menu.ISupportsEdit.SelectAll

            If (rtfText IsNot Nothing) Then

                rtfText.SelectAll()

            End If

        End Sub

        Public Sub ShowProperties() Implements Menu.ISupportsEdit.ShowProperties

        End Sub

        Public Sub Undo() Implements Menu.ISupportsEdit.Undo

        End Sub

        Public ReadOnly Property UndoVisible As Boolean Implements Menu.ISupportsEdit.UndoVisible

            Get

                Return False

            End Get

        End Property

#End Region

#End Region

    End Class

End Namespace
