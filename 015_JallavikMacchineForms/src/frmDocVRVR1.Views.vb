' Fills the detail area of the requirement-review form for the selected requirement. It shows a
' title bar, the requirement text, the applicability and conformity state of its first card, one
' tab per risk-analysis row, and a field grid for the chosen tab. priViewRequisito loads the cards
' and calls priViewARList to rebuild the tabs, then stores the card and the returned row in
' SelectedCard and SelectedRow; priViewScheda and priViewAR read SelectedRequisito and do nothing
' without it. Tab-change events are detached while tabs are rebuilt or selected in code, and
' Finally blocks reattach them. priViewCounter and priGetTreeSecondHeader query ConsumerDataSource
' tables to produce card counters and the tree's second header text.
Imports Aga.Controls.Tree
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Messaging
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager.Constants
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Controls
Imports Jallavik.Macchine.Forms.UI.Grids
Partial Public Class frmDocVRVR1
    Inherits frmDocVR

#Region "Viste di dettaglio"

    'non tiene conto dell'applicabilità
    'per la lista usata in analisi dei requisiti, dove va compilata la scheda
    Private Sub priViewRequisito(ByVal rowRequisito As cemfuDataSet.RequisitoRow)

        ' Handles three cases: no row; a chapter-type row ("CAP", also assumed when Tipo is null),
        ' which only gets a title; and a real requirement, whose first linked card and
        ' risk-analysis rows are shown. With no row, the title bar is taken off and the panel
        ' shows the localized empty message instead of a control.
        If rowRequisito Is Nothing Then
            'non deve mai accadere visto che all'avvio raggruppa
            cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Remove(barTitolo)
            cMainSplitExtender.DetailPanel.InnerControl = Nothing
            cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun requisito selezionato")

            Me.SelectedCard = Nothing 'nessuna scheda selezionata
            Me.SelectedRow = Nothing  'nessuna AR selezionata
        Else
            ' A null Tipo counts as a chapter, so such rows never load cards; later comparisons
            ' use the upper-cased value.
            Dim sTipoReq As String = If(rowRequisito.IsTipoNull, "CAP", rowRequisito.Tipo.ToUpperInvariant)
            ' The title bar is put back on the top bar before code and title are filled; the null
            ' branch above removes it.
            cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Add(barTitolo)
            barTitolo.Codice = If(rowRequisito.IsCINull, String.Empty, rowRequisito.CI)
            barTitolo.Titolo = If(rowRequisito.IsTitoloNull, String.Empty, rowRequisito.Titolo)

            If sTipoReq = "CAP" Then
                'solo per dare un titolo nell'area dettaglio
                Me.SelectedCard = Nothing 'nessuna scheda selezionata
                Me.SelectedRow = Nothing  'nessuna AR selezionata
                Exit Sub
            End If

            Dim rowsRel As cemfuDataSet.relVRSchedaRequisitoRow()
            Dim rowsScheda As cemfuDataSet.docFTVRSchedaRow()

            ' priLoadRequisitoSchede returns relations, cards and risk-analysis rows together; a
            ' Nothing result is handled as no cards at all.
            Dim tuResult As Tuple(Of cemfuDataSet.relVRSchedaRequisitoRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow()) = priLoadRequisitoSchede(rowRequisito)
            rowsRel = If(tuResult Is Nothing, Nothing, tuResult.Item1)
            rowsScheda = If(tuResult Is Nothing, Nothing, tuResult.Item2)

            'valorizzo il DS del requisito
            uEditorRequisitoDS.Testo = If(rowRequisito.IsDSNull, String.Empty, rowRequisito.DS)
            ' The card label is shown only when the requirement's Scheda column has a value,
            ' formatted through the localized format string.
            uEditorRequisitoDS.Scheda = If(rowRequisito.IsSchedaNull, String.Empty, BaseApp.GetStringFormat("Scheda: {0}", rowRequisito.Scheda.ToString))

            If rowsScheda IsNot Nothing AndAlso rowsScheda.Length > 0 Then
                ' Only the first card is shown, even when several are linked.
                Dim rowScheda As cemfuDataSet.docFTVRSchedaRow = rowsScheda(0)  'prendo la prima
                ' Applicability is kept as a byte: null becomes 0 (not examined); priViewScheda
                ' reads 1 as applicable and 255 as not applicable.
                Dim byApp As Byte = CByte(If(rowScheda.IsApplicabileNull, 0, rowScheda.Applicabile))
                ' The AR rows come from the same tuple and are filtered by applicability inside
                ' priViewARList; with byApp 0 every tab is hidden and Nothing is returned.
                Dim rowsAR As cemfuDataSet.docFTVRSchedaARRow() = If(tuResult Is Nothing, Nothing, tuResult.Item3)

                'prende la AR selezionata
                Me.SelectedRow = priViewARList(rowsAR, byApp)
                Me.SelectedCard = rowScheda
            Else
                'nessuna scheda associata --> Non esaminata
                Me.SelectedCard = Nothing 'nessuna scheda selezionata
                ' A requirement with no linked card is treated as not examined, with both
                ' selections cleared.
                Me.SelectedRow = Nothing  'nessuna AR selezionata
            End If
        End If

    End Sub

    ''' <summary>
    ''' Updates the title and card bars for the given card of SelectedRequisito. For chapters it
    ''' shows grdMan and reloads it over the chapter's NodoSX..NodoDX range. Otherwise it maps
    ''' Applicabile (0 not examined, 1 applicable, 255 not applicable, anything else unknown) and,
    ''' for applicable cards, Conforme the same way, to state text, images and the requirement icon.
    ''' </summary>
    Private Sub priViewScheda(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow)

        If Me.SelectedRequisito IsNot Nothing Then
            Dim sTipoReq As String = If(Me.SelectedRequisito.IsTipoNull, "CAP", Me.SelectedRequisito.Tipo.ToUpperInvariant)
            If sTipoReq = "CAP" Then
                ' Missing bounds give the inverted range Integer.MaxValue..Integer.MinValue, which
                ' is passed to grdMan.Reload with the requirement's norm.
                Dim iBegin As Integer = If(Me.SelectedRequisito.IsNodoSXNull, Integer.MaxValue, Me.SelectedRequisito.NodoSX)
                Dim iEnd As Integer = If(Me.SelectedRequisito.IsNodoDXNull, Integer.MinValue, Me.SelectedRequisito.NodoDX)
                barTitolo.Stato = String.Empty
                ' The inner control is reassigned only when it differs, so repeated calls leave
                ' grdMan in place.
                If cMainSplitExtender.DetailPanel.InnerControl IsNot Me.grdMan Then
                    cMainSplitExtender.DetailPanel.InnerControl = Me.grdMan
                End If
                Me.grdMan.Reload(iBegin, iEnd, Me.SelectedRequisito.GUIDP_Norma)
            Else
                ' A Nothing card and a null Applicabile both map to 0, so the Else branch below
                ' always has a card to read.
                Dim byApp As Byte = CByte(If(rowScheda Is Nothing, 0, If(rowScheda.IsApplicabileNull, 0, rowScheda.Applicabile)))
                Dim sFirma As String
                Dim sMansione As String
                Dim dtScheda As Date

                Dim byConf As Byte

                barTitolo.StatoMenuLayout = "VR1.DOC.APP"

                ' Not examined: the card half of the split is collapsed, leaving only the title
                ' state and the "ReqApp000" icon.
                If byApp = 0 Then
                    barTitolo.StatoImage = My.Resources.StatoZZZs24
                    barTitolo.Stato = BaseApp.GetString("Non esaminato")

                    uEditorRequisitoDS.Icona = absIconManager.Current.GetSingleResourceImage("ReqApp000", enIconSize.Size48X48)

                    cSchedaSplitExtender.DetailPanel.Collapsed = True
                    If cMainSplitExtender.DetailPanel.InnerSplitterContainer IsNot cSchedaSplitExtender Then
                        'da mostrare tabAR con lo scrollbar?
                        cMainSplitExtender.DetailPanel.InnerSplitterContainer = cSchedaSplitExtender
                    End If
                Else
                    ' Conforme is read only on this path; a null value becomes 0, shown as
                    ' conformity not examined.
                    byConf = CByte(If(rowScheda Is Nothing, 0, If(rowScheda.IsConformeNull, 0, rowScheda.Conforme)))
                    sFirma = If(rowScheda.IsFirmaNull, String.Empty, rowScheda.Firma)
                    sMansione = If(rowScheda.IsMansioneNull, String.Empty, rowScheda.Mansione)
                    dtScheda = If(rowScheda.IsdtSchedaNull, Date.MinValue, rowScheda.dtScheda)
                    If byApp = 1 Then
                        barTitolo.StatoImage = My.Resources.StatoTERs24
                        barTitolo.Stato = BaseApp.GetString("Applicabile")
                    ElseIf byApp = 255 Then
                        barTitolo.StatoImage = My.Resources.StatoDELs24
                        barTitolo.Stato = BaseApp.GetString("Non applicabile")

                        uEditorRequisitoDS.Icona = absIconManager.Current.GetSingleResourceImage("ReqApp255", enIconSize.Size48X48)
                    Else
                        barTitolo.StatoImage = My.Resources.StatoZZZs24
                        barTitolo.Stato = BaseApp.GetString("Sconosciuto")

                        uEditorRequisitoDS.Icona = Nothing
                    End If

                    ' Conformity is shown only for applicable cards, and the requirement icon is
                    ' chosen here. For example, Applicabile 1 with Conforme 255 gives title
                    ' "Applicabile", card state "Non conforme" and the "ReqCon255" icon.
                    If byApp = 1 Then
                        barScheda.StatoMenuLayout = "VR2.DOC.CON"
                        If byConf = 1 Then
                            barScheda.StatoImage = My.Resources.StatoTERs24
                            barScheda.Stato = BaseApp.GetString("Conforme")

                            uEditorRequisitoDS.Icona = absIconManager.Current.GetSingleResourceImage("ReqCon001", enIconSize.Size48X48)
                        ElseIf byConf = 255 Then
                            barScheda.StatoImage = My.Resources.StatoCon255s24
                            barScheda.Stato = BaseApp.GetString("Non conforme")

                            uEditorRequisitoDS.Icona = absIconManager.Current.GetSingleResourceImage("ReqCon255", enIconSize.Size48X48)
                        Else
                            barScheda.StatoImage = My.Resources.StatoZZZs24
                            barScheda.Stato = BaseApp.GetString("Conformità non esaminata")

                            uEditorRequisitoDS.Icona = absIconManager.Current.GetSingleResourceImage("ReqCon000", enIconSize.Size48X48)
                        End If
                    Else
                        ' For not-applicable or unknown cards the card state text is cleared, but
                        ' signature, role and date are still copied below.
                        barScheda.Stato = String.Empty
                    End If
                    barScheda.FirmaScheda = sFirma
                    barScheda.MansioneScheda = sMansione
                    ' A null card date arrives here as Date.MinValue.
                    barScheda.DataScheda = dtScheda

                    If cMainSplitExtender.DetailPanel.InnerSplitterContainer IsNot cSchedaSplitExtender Then
                        'da mostrare tabAR senza lo scrollbar
                        cMainSplitExtender.DetailPanel.InnerSplitterContainer = cSchedaSplitExtender
                    End If
                    ' The card panel is expanded only after the splitter container is in place.
                    cSchedaSplitExtender.DetailPanel.Collapsed = False
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the fields of one risk-analysis row in grdAR and selects the tab tagged with that row.
    ''' Field rows are read from docFTVRSchedaARCampo by GUIDP_AR in Ordine order. Each editable
    ''' field takes two grid slots: its own and a following "PIC" slot bound to the same source row.
    ''' A Nothing row empties the card detail panel.
    ''' </summary>
    Private Sub priViewAR(ByVal rowAR As cemfuDataSet.docFTVRSchedaARRow)

        If Me.SelectedRequisito IsNot Nothing Then
            If rowAR Is Nothing Then
                'appllicabilita' non gestita dovremmo farlo vedere grigio
                'oppure resetto anche i valori?
                cSchedaSplitExtender.DetailPanel.InnerControl = Nothing
            Else
                ' The handler is detached so that selecting a tab in code does not run
                ' tabAR_SelectedTabChanged again; the Finally block reattaches it on every path.
                RemoveHandler tabAR.SelectedTabChanged, AddressOf tabAR_SelectedTabChanged
                Try
                    Dim pag As ToolStripItem

                    ' Only a ToolStripButton whose Tag is this exact row object can be selected;
                    ' if none matches, no tab stays selected.
                    If tabAR.SelectedTab.Tag IsNot rowAR Then
                        tabAR.SelectedTab = Nothing
                        For Each pag In tabAR.Items
                            If pag.Tag IsNot Nothing AndAlso pag.Tag Is rowAR Then
                                If TypeOf pag Is ToolStripButton Then
                                    tabAR.SelectedTab = pag
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    Dim dsLocal As cemfuDataSet = Me.ConsumerDataSource
                    Dim sSelect As String
                    Dim rowsCampi As cemfuDataSet.docFTVRSchedaARCampoRow()

                    ' The row GUID is embedded as text in the DataTable.Select filter, and results
                    ' are sorted by Ordine ascending.
                    sSelect = String.Format(" GUIDP_AR = '{0}' ", rowAR.GUID.ToString)
                    rowsCampi = CType(dsLocal.docFTVRSchedaARCampo.Select(sSelect, " Ordine ASC "), cemfuDataSet.docFTVRSchedaARCampoRow())
                    Dim iCount As Integer = If(rowsCampi Is Nothing, 0, rowsCampi.Length)

                    Dim grdCampo As grdCampiRtfDataGridView.clCampo

                    If iCount > 0 Then
                        Dim i As Integer = 0, sTipo As String
                        'aggiungo eventuali placehoder
                        sSelect = sSelect + " AND (Tipo = 'EDI' OR Tipo IS NULL) "
                        ' Counts editable fields, those with Tipo "EDI" or null, matching the
                        ' null-to-"EDI" default below; each adds one slot. For example, 3 fields
                        ' of which 2 are editable give Count 5, laid out in Ordine order such as
                        ' EDI, PIC, other, EDI, PIC.
                        Dim rowsCampiRed As cemfuDataSet.docFTVRSchedaARCampoRow() = CType(dsLocal.docFTVRSchedaARCampo.Select(sSelect), cemfuDataSet.docFTVRSchedaARCampoRow())
                        If rowsCampiRed IsNot Nothing Then
                            iCount = iCount + rowsCampiRed.Length
                        End If
                        grdAR.Schema.Count = iCount
                        For Each rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow In rowsCampi
                            grdCampo = grdAR.Schema.Item(i)
                            If grdCampo IsNot Nothing Then
                                ' Missing Tipo, Formato and Stato default to "EDI", "RTF" and
                                ' "RWR".
                                sTipo = If(rowCampo.IsTipoNull, "EDI", rowCampo.Tipo)

                                grdCampo.GUID = rowCampo.GUID
                                grdCampo.Tipo = sTipo
                                grdCampo.Formato = If(rowCampo.IsFormatoNull, "RTF", rowCampo.Formato)
                                grdCampo.Stato = If(rowCampo.IsStatoNull, "RWR", rowCampo.Stato)
                                ' Titles are trimmed, and in the description paragraph tags become
                                ' line breaks.
                                grdCampo.Titolo = If(rowCampo.IsTitoloNull, String.Empty, rowCampo.Titolo.Trim)
                                'sistemo eventuali <p> rimasti dentro il DS
                                grdCampo.DS = If(rowCampo.IsDSNull, String.Empty, rowCampo.DS.Replace("<p>", "<br>").Replace("</p>", String.Empty))
                                ' A null value is passed on as Nothing, not as an empty string.
                                grdCampo.Valore = If(rowCampo.IsValoreNull, Nothing, rowCampo.Valore)
                                grdCampo.Source = rowCampo

                                ' The companion slot takes the same GUID, format, state and source
                                ' row but no title, description or value; i advances here and
                                ' again at the end of the loop.
                                If sTipo = "EDI" Then
                                    i = i + 1
                                    grdCampo = grdAR.Schema.Item(i)
                                    grdCampo.GUID = rowCampo.GUID
                                    grdCampo.Tipo = "PIC"
                                    grdCampo.Formato = If(rowCampo.IsFormatoNull, "RTF", rowCampo.Formato)
                                    grdCampo.Stato = If(rowCampo.IsStatoNull, "RWR", rowCampo.Stato)
                                    grdCampo.Titolo = String.Empty
                                    grdCampo.DS = String.Empty
                                    grdCampo.Valore = Nothing
                                    grdCampo.Source = rowCampo
                                End If
                            End If

                            ' i advances even when a slot is Nothing, so later fields keep their
                            ' positions.
                            i = i + 1
                        Next
                    Else
                        'reset dei campi perchè ce ne sono meno di prima
                        grdAR.Schema.Count = 0
                    End If
                Catch ex As Exception
                    ' Any error while filling leaves an empty schema and is logged rather than
                    ' raised.
                    grdAR.Schema.Count = 0
                    BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    AddHandler tabAR.SelectedTabChanged, AddressOf tabAR_SelectedTabChanged
                    ' RefreshSchema and the grdAR check run after an exception too, so the panel
                    ' ends up showing grdAR whenever a row was given.
                    grdAR.RefreshSchema()
                    If cSchedaSplitExtender.DetailPanel.InnerControl IsNot Me.grdAR Then
                        'per casi di prove con eccezioni
                        cSchedaSplitExtender.DetailPanel.InnerControl = Me.grdAR
                    End If
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without an applicability code the filter string is empty, so every non-deleted row gets a
    ''' tab.
    ''' </summary>
    Private Function priViewARList(ByVal rowsAR As cemfuDataSet.docFTVRSchedaARRow()) As cemfuDataSet.docFTVRSchedaARRow
        Return priViewARList(rowsAR, String.Empty)
    End Function

    ''' <summary>
    ''' The byte becomes two upper-case hex digits to match the Revisione column: 0 gives "00", 1
    ''' gives "01", 255 gives "FF".
    ''' </summary>
    Private Function priViewARList(ByVal rowsAR As cemfuDataSet.docFTVRSchedaARRow(), byApp As Byte) As cemfuDataSet.docFTVRSchedaARRow
        Return priViewARList(rowsAR, String.Format("{0:X2}", byApp))
    End Function

    ''' <summary>
    ''' Rebuilds tabAR with one button per matching risk-analysis row and returns the row of the
    ''' first, or Nothing. All TabStripButtons are hidden first. Buttons named "VRPAG0", "VRPAG1",
    ''' and so on are reused by position and shown again; missing ones are created and inserted at
    ''' that position. An sApp of "00" or an empty row list leaves every button hidden.
    ''' </summary>
    Private Function priViewARList(ByVal rowsAR As cemfuDataSet.docFTVRSchedaARRow(), sApp As String) As cemfuDataSet.docFTVRSchedaARRow
        Dim firstTabButton As ToolStripItem, newTabButton As TabStripButton
        Dim rowARSel As cemfuDataSet.docFTVRSchedaARRow = Nothing

        ' The handler stays detached while buttons change and the first one is selected, so
        ' building the list raises no tab-change handling.
        RemoveHandler tabAR.SelectedTabChanged, AddressOf tabAR_SelectedTabChanged
        tabAR.SuspendLayout()

        Try
            For Each firstTabButton In tabAR.Items
                If TypeOf firstTabButton Is TabStripButton Then
                    firstTabButton.Visible = False
                End If
            Next firstTabButton

            If rowsAR IsNot Nothing AndAlso rowsAR.Length > 0 AndAlso sApp <> "00" Then
                Dim firstButtonAR As TabStripButton = Nothing
                Dim firstRowARSel As cemfuDataSet.docFTVRSchedaARRow = Nothing
                Dim i As Integer = 0
                Dim bAppMatch As Boolean, sRevisione As String

                'occorre filtrare solo le AR corrette a seconda della norma VR2 era la NBRIF e con A0ESP
                For Each rowAR As cemfuDataSet.docFTVRSchedaARRow In From row As cemfuDataSet.docFTVRSchedaARRow In rowsAR Order By If(row.IsCINull, String.Empty, row.CI)
                    ' Rows are taken in CI order, with a null CI sorted as empty text; deleted
                    ' rows are skipped because their column values cannot be read.
                    If rowAR.RowState <> DataRowState.Deleted Then
                        sRevisione = If(rowAR.IsRevisioneNull, String.Empty, rowAR.Revisione)
                        ' With an empty sApp every row matches; otherwise Revisione must equal the
                        ' code exactly, for example "FF" for a not-applicable card.
                        bAppMatch = If(String.IsNullOrEmpty(sApp), True, sRevisione = sApp)

                        If bAppMatch Then
                            ' i counts matching rows only, so button keys and insert positions
                            ' follow the filtered order.
                            Dim sKeyTitab As String = String.Format("VRPAG{0}", i)
                            newTabButton = Nothing
                            Dim bNewTab As Boolean = False
                            If tabAR.Items.ContainsKey(sKeyTitab) Then
                                newTabButton = CType(tabAR.Items(sKeyTitab), TabStripButton)
                                newTabButton.Visible = True
                            Else
                                newTabButton = New TabStripButton()
                                newTabButton.Image = My.Resources.VRQTabs16
                                newTabButton.Name = sKeyTitab
                                bNewTab = True
                            End If
                            'rinomino, aggiungo il tool tip e inserisco nel pannello
                            If Tipo = "CR2" Then
                                ' Tipo is the form's document type: "CR2" labels tabs as RESS
                                ' conformity and anything else as risk analysis; a missing CI
                                ' falls back to the running index.
                                If Not rowAR.IsCINull Then
                                    newTabButton.Text = rowAR.CI
                                    newTabButton.ToolTipText = BaseApp.GetStringFormat("Conformità RESS (CR) '{0}'", rowAR.CI)
                                Else
                                    newTabButton.Text = i
                                    newTabButton.ToolTipText = BaseApp.GetStringFormat("Conformità RESS (CR) '{0}'", i.ToString)
                                End If
                            Else
                                If Not rowAR.IsCINull Then
                                    newTabButton.Text = rowAR.CI
                                    newTabButton.ToolTipText = BaseApp.GetStringFormat("Analisi del rischio '{0}'", rowAR.CI)
                                Else
                                    newTabButton.Text = i
                                    newTabButton.ToolTipText = BaseApp.GetStringFormat("Analisi del rischio '{0}'", i.ToString)
                                End If
                            End If

                            ' The Tag holds the row itself, and priViewAR finds the tab by
                            ' comparing Tag references.
                            newTabButton.Tag = rowAR

                            ' Reused buttons are already in the strip; only new ones are inserted.
                            If bNewTab Then tabAR.Items.Insert(i, newTabButton)

                            i = i + 1

                            If firstButtonAR Is Nothing Then
                                'teniamo da parte il primo
                                firstButtonAR = newTabButton
                                firstRowARSel = rowAR
                            End If
                        End If
                    End If
                Next rowAR

                ' The selection is made while the handler is still detached.
                If firstButtonAR IsNot Nothing Then
                    tabAR.SelectedTab = firstButtonAR
                    rowARSel = firstRowARSel
                Else
                    tabAR.SelectedTab = Nothing
                    rowARSel = Nothing
                End If

            End If
        Catch ex As Exception
            ' Errors are logged, and rowARSel is then still Nothing, so the method returns
            ' Nothing.
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler tabAR.SelectedTabChanged, AddressOf tabAR_SelectedTabChanged
        End Try

        ' Layout is resumed after the handler is back and then performed once for all the changes.
        tabAR.ResumeLayout(False)
        tabAR.PerformLayout()

        Return rowARSel
    End Function

#End Region

#Region "Viste parziali"

    ''' <summary>
    ''' Visualizza il contatore delle schede
    ''' </summary>
    Private Sub priViewCounter()
        ' Counts cards only when a document and SelectedVR1 are selected. The total is the
        ' non-chapter requirements of SelectedVR1's norm; the card counts use the form's Tipo.
        ' Cards are split into not applicable (Applicabile 255) and applicable (1), the latter
        ' into conform (Conforme 1), non-conform (255) and the rest. For example, 10 requirements,
        ' 2 cards at 255 and 6 at 1 (3 conform, 1 non-conform) give SchedeApplicabili 2 and
        ' SchedeNonEsaminate 2.
        Try
            If SelectedDocument IsNot Nothing AndAlso SelectedVR1 IsNot Nothing Then
                ' A null norm becomes Guid.Empty in the filter.
                Dim guidNorma As Guid = If(SelectedVR1.IsGUID_NormaNull, Guid.Empty, SelectedVR1.GUID_Norma)
                Dim ds As cemfuDataSet = ConsumerDataSource
                Dim sFilter As String, iTot As Integer, rowsWrk As cemfuDataSet.RequisitoRow()
                sFilter = " Tipo <> 'CAP' AND GUIDP_Norma = '{0}' "
                rowsWrk = CType(ds.Requisito.Select(String.Format(sFilter, guidNorma.ToString)), cemfuDataSet.RequisitoRow())
                iTot = If(rowsWrk Is Nothing, 0, rowsWrk.Length)

                ' With no requirements the counters keep their previous values.
                If iTot > 0 Then
                    Dim sFilter255 As String, iApp As Integer
                    Dim rowsSchede As cemfuDataSet.docFTVRSchedaRow()
                    Dim sFitlerSchede As String
                    sFilter255 = " Tipo = '{0}' and Applicabile = {1} "
                    sFitlerSchede = " Tipo = '{0}' and (Applicabile = {1} and Conforme = {2}) "
                    rowsSchede = CType(ds.docFTVRScheda.Select(String.Format(sFilter255, Tipo, 255)), cemfuDataSet.docFTVRSchedaRow())
                    iApp = 0
                    ' Counters are reset before each recount; SchedeNonEsaminate is assigned only
                    ' at the end.
                    SchedeNonApplicabili = 0
                    SchedeConformi = 0
                    SchedeNonConformi = 0
                    SchedeApplicabili = 0


                    'Tot:N.schede applicabili: d+e - N.schede conformi: f+g - N.schede non conformi: h+i - N.schede non applicabili: d - N.schede non esaminate: c
                    If rowsSchede IsNot Nothing AndAlso rowsSchede.Length > 0 Then SchedeNonApplicabili = rowsSchede.Length

                    rowsSchede = CType(ds.docFTVRScheda.Select(String.Format(sFilter255, Tipo, 1)), cemfuDataSet.docFTVRSchedaRow())

                    If rowsSchede IsNot Nothing AndAlso rowsSchede.Length > 0 Then
                        iApp = rowsSchede.Length

                        rowsSchede = CType(ds.docFTVRScheda.Select(String.Format(sFitlerSchede, Tipo, 1, 1)), cemfuDataSet.docFTVRSchedaRow())
                        If rowsSchede IsNot Nothing AndAlso rowsSchede.Length > 0 Then
                            SchedeConformi = rowsSchede.Length
                        End If

                        rowsSchede = CType(ds.docFTVRScheda.Select(String.Format(sFitlerSchede, Tipo, 1, 255)), cemfuDataSet.docFTVRSchedaRow())
                        If rowsSchede IsNot Nothing AndAlso rowsSchede.Length > 0 Then
                            SchedeNonConformi = rowsSchede.Length
                        End If

                        ' SchedeApplicabili holds applicable cards whose conformity is neither 1
                        ' nor 255.
                        SchedeApplicabili = iApp - (SchedeConformi + SchedeNonConformi)
                    End If
                    ' Computed even when no card is applicable, in which case iApp stays 0.
                    SchedeNonEsaminate = iTot - (SchedeNonApplicabili + iApp)

                End If
            End If

        Catch ex As Exception
            ' Errors are logged, and the counters keep whatever was assigned before the failure.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' restituisce la prima linea della riga relativa ai PF/PR
    ''' </summary>
    Private Function priGetTreeSecondHeader() As Tuple(Of String, String)
        ' Chooses the two header lines for the tree's second header. SC1 cards are tried first; if
        ' they give no first line, SC2 cards are tried, and any SC2 result is replaced by the
        ' fixed "Pericoli" pair. When both give nothing, the empty pair from the SC2 call is
        ' returned.
        Dim tuResult As Tuple(Of String, String)

        tuResult = priGetTreeSecondHeader("SC1")

        If tuResult Is Nothing OrElse String.IsNullOrEmpty(tuResult.Item1) Then
            tuResult = priGetTreeSecondHeader("SC2")

            ' The overload below always returns a new tuple, so Item1 can be read here without a
            ' Nothing check.
            If Not String.IsNullOrEmpty(tuResult.Item1) Then
                'Sostituisco "Richiami alle schede di rischio per gli altri tipi SC2
                tuResult = New Tuple(Of String, String)(BaseApp.GetString("Pericoli"), "Pericoli")
            End If
        End If

        Return tuResult
    End Function

    ''' <summary>
    ''' Reads the first field of type "REQ" or "PER" with a non-empty title. It looks only in the
    ''' first risk-analysis row of the first applicable card of the given model type. "REQ" yields
    ''' the field title, or the CI of a related norm, with "Requisiti"; "PER" yields the title with
    ''' "Pericoli". Fields with null Tipo count as "EDI" and are skipped. If nothing matches, both
    ''' lines are empty.
    ''' </summary>
    Private Function priGetTreeSecondHeader(ByVal sTipoModello As String) As Tuple(Of String, String)
        Dim sFirstLine As String = BaseApp.GetString("Pericoli")
        Dim sSecondLine As String = "Pericoli"
        Dim rowsApplicabili As cemfuDataSet.docFTVRSchedaRow()
        Dim rowSchedaApp As cemfuDataSet.docFTVRSchedaRow
        Dim rowsAR As cemfuDataSet.docFTVRSchedaARRow()
        Dim rowsCampo As cemfuDataSet.docFTVRSchedaARCampoRow()
        Dim sFilterApplicabili As String

        Try
            sFilterApplicabili = " Tipo = '{0}' AND Applicabile = {1} "

            ' If an exception occurs, the lines keep whatever was set before it, starting from the
            ' "Pericoli" defaults.
            rowsApplicabili = CType(CType(ConsumerDataSource, cemfuDataSet).docFTVRScheda.Select(String.Format(sFilterApplicabili, sTipoModello, 1)), cemfuDataSet.docFTVRSchedaRow())

            Dim bRowFirstRowFound As Boolean = False

            If rowsApplicabili IsNot Nothing AndAlso rowsApplicabili.Length > 0 Then
                'per verificare solo la prima AR tra le schede applicabili
                rowSchedaApp = rowsApplicabili(0)

                ' Child rows come through the dataset relations; only the first AR and its fields
                ' are examined.
                rowsAR = rowSchedaApp.GetdocFTVRSchedaARRows

                If rowsAR IsNot Nothing AndAlso rowsAR.Length > 0 Then
                    'tipicamente solo una
                    rowsCampo = rowsAR(0).GetdocFTVRSchedaARCampoRows

                    If rowsCampo IsNot Nothing AndAlso rowsCampo.Length > 0 Then
                        Dim sCampoTitolo As String, sTipoCampo As String

                        For Each rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow In rowsCampo
                            sCampoTitolo = If(rowCampo.IsTitoloNull, String.Empty, rowCampo.Titolo)

                            If Not String.IsNullOrEmpty(sCampoTitolo) Then
                                sTipoCampo = If(rowCampo.IsTipoNull, "EDI", rowCampo.Tipo)

                                If sTipoCampo = "REQ" Then
                                    Dim rowsNorma As cemfuDataSet.relARCampoNormaRow()
                                    rowsNorma = rowCampo.GetrelARCampoNormaRows
                                    sFirstLine = sCampoTitolo
                                    sSecondLine = "Requisiti"

                                    If rowsNorma IsNot Nothing AndAlso rowsNorma.Length > 0 Then
                                        ' Every related norm with a CI overwrites the line, so the
                                        ' last one in relation order wins.
                                        For Each relAR As cemfuDataSet.relARCampoNormaRow In rowsNorma
                                            'solo l'ultima o cmq non NULL
                                            If relAR.NormaRow IsNot Nothing AndAlso Not relAR.NormaRow.IsCINull Then
                                                sFirstLine = relAR.NormaRow.CI
                                            End If
                                        Next relAR
                                    End If

                                    bRowFirstRowFound = True
                                ElseIf sTipoCampo = "PER" Then
                                    sFirstLine = sCampoTitolo
                                    bRowFirstRowFound = True
                                End If
                                If bRowFirstRowFound Then Exit For
                            End If
                        Next rowCampo
                    End If
                End If
            End If

            ' The defaults are discarded unless a field matched, which lets the caller test Item1
            ' for emptiness.
            If Not bRowFirstRowFound Then
                sFirstLine = String.Empty
                sSecondLine = String.Empty
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return New Tuple(Of String, String)(sFirstLine, sSecondLine)
    End Function

End Class
