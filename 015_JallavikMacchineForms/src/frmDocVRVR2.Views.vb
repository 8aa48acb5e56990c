' Shows the risk-assessment state of the hazard selected in the VR2 document form and loads the
' rows it needs into ConsumerDataSource. priLoadPericoloSchede collects the cards linked to a
' hazard and their AR rows. priViewARList rebuilds the AR tab strip and returns the row of the tab
' it selects, the same row type priViewAR takes to fill grdAR with that AR's fields. priViewScheda
' sets the status bars, hazard icon and detail layout from the card's applicability and conformity
' codes (0, 1 or 255). priViewCounter and priGetTreeSecondHeader derive card counts and a column
' header from the same dataset, and the methods that change tabAR detach its SelectedTabChanged
' handler while they work.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.SplitContainerExtender

Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Classes

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Forms.UI.Controls

Partial Public Class frmDocVRVR2
    Inherits frmDocVR
    Implements Jallavik.Framework.UI.Menu.ISupportsEditExtended
    Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerReferenceWindow
    Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region "Variabili privati e proprietà"

#End Region

#Region "Gestione lista e selezione analisi del rischio"

    ''' <summary>
    ''' Chooses the detail view for SelectedPericolo: chapters get the requirement grid, every other
    ''' hazard type gets the card view with its status bars and icon.
    ''' </summary>
    Private Sub priViewScheda(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow)

        If Me.SelectedPericolo Is Nothing Then Exit Sub

        ' A hazard with no Tipo is handled as a chapter ("CAP"), and the type is upper-cased so
        ' "pev" and "PEV" match alike.
        Dim sTipoPer As String = If(Me.SelectedPericolo.IsTipoNull, "CAP", Me.SelectedPericolo.Tipo.ToUpperInvariant)

        If sTipoPer = "CAP" Then
            'Capitolo - siccome non c'è la scheda del capitolo, mostra requisiti (dev'essere la struttura ad albero?)

            Dim iNodoSX As Integer = If(Me.SelectedPericolo.IsNodoSXNull, Integer.MaxValue, Me.SelectedPericolo.NodoSX)
            ' A missing left bound becomes Integer.MaxValue and a missing right bound becomes
            ' Integer.MinValue before the pair goes to grdMan.Reload.
            Dim iNodoDX As Integer = If(Me.SelectedPericolo.IsNodoDXNull, Integer.MinValue, Me.SelectedPericolo.NodoDX)

            Me.barTitolo.Stato = String.Empty

            ' The detail panel is reassigned only when it holds another control, so showing a
            ' second chapter keeps the same grid and only reloads it.
            If Me.cMainSplitExtender.DetailPanel.InnerControl IsNot Me.grdMan Then Me.cMainSplitExtender.DetailPanel.InnerControl = Me.grdMan
            Me.grdMan.Reload(iNodoSX, iNodoDX)

        Else

            ' The code is 0 when there is no card or its Applicabile is null, so "no card" and
            ' "not examined" follow the same branch.
            Dim byApp As Byte = If(rowScheda IsNot Nothing AndAlso Not rowScheda.IsApplicabileNull, rowScheda.Applicabile, 0)

            '(dev'essere la scheda + la procedura dell'AR)
            Me.barTitolo.StatoMenuLayout = "VR2.DOC.APP"
            ' Not-examined cards get an icon picked by hazard type and a collapsed conformity
            ' panel, so no conformity data is shown for them.
            If byApp = 0 Then
                ' Non esaminato

                Me.barTitolo.StatoImage = My.Resources.StatoZZZs24
                Me.barTitolo.Stato = BaseApp.GetString("Non esaminato")

                If sTipoPer = "PEV" Then
                    Me.uEditorPericoloDS.Icona = absIconManager.Current.GetSingleResourceImage("PevApp000", enIconSize.Size48x48)
                ElseIf sTipoPer = "PES" Then
                    Me.uEditorPericoloDS.Icona = absIconManager.Current.GetSingleResourceImage("PesApp000", enIconSize.Size48x48)
                Else
                    Me.uEditorPericoloDS.Icona = absIconManager.Current.GetSingleResourceImage("PerApp000", enIconSize.Size48x48)
                End If

                'Collassa la scheda conformità
                Me.cSchedaSplitExtender.DetailPanel.Collapsed = True
                If Me.cMainSplitExtender.DetailPanel.InnerSplitterContainer IsNot Me.cSchedaSplitExtender Then
                    Me.cMainSplitExtender.DetailPanel.InnerSplitterContainer = Me.cSchedaSplitExtender
                End If

            Else

                Dim byCon As Byte = If(rowScheda IsNot Nothing AndAlso Not rowScheda.IsConformeNull, rowScheda.Conforme, 0)
                ' rowScheda cannot be Nothing here: byApp is non-zero only when a card exists,
                ' which is why these reads need no null check.
                Dim sFirma As String = If(rowScheda.IsFirmaNull, String.Empty, rowScheda.Firma)
                Dim sMansione As String = If(rowScheda.IsMansioneNull, String.Empty, rowScheda.Mansione)
                Dim dtData As Date = If(rowScheda.IsdtSchedaNull, Date.MinValue, rowScheda.dtScheda)

                ' Example: Applicabile = 1 and Conforme = 255 give "Presente" on the title bar,
                ' "Non conforme" on the card bar and the PerCon255 icon.
                If byApp = 1 Then
                    ' Presente

                    Me.barTitolo.StatoImage = My.Resources.StatoTERs24
                    Me.barTitolo.Stato = BaseApp.GetString("Presente")

                ElseIf byApp = 255 Then
                    ' Non applicabile

                    Me.barTitolo.StatoImage = My.Resources.StatoDELs24
                    Me.barTitolo.Stato = BaseApp.GetString("Non presente")

                    ' Only the 255 and unknown branches set the icon here. For code 1 the icon is
                    ' set below from the conformity code.
                    Me.uEditorPericoloDS.Icona = absIconManager.Current.GetSingleResourceImage("PerApp255", enIconSize.Size48x48)

                Else

                    Me.barTitolo.StatoImage = My.Resources.StatoZZZs24
                    Me.barTitolo.Stato = BaseApp.GetString("Sconosciuto")

                    ' Any code other than 0, 1 or 255 clears the icon and reports the state as
                    ' unknown.
                    Me.uEditorPericoloDS.Icona = Nothing

                End If

                ' Conformity is shown only for present hazards, and its icon replaces any icon set
                ' above.
                If byApp = 1 Then

                    'Mostra la barra conformità
                    Me.barScheda.StatoMenuLayout = "VR2.DOC.CON"

                    If byCon = 1 Then
                        Me.barScheda.StatoImage = My.Resources.StatoTERs24
                        Me.barScheda.Stato = BaseApp.GetString("Conforme")

                        Me.uEditorPericoloDS.Icona = absIconManager.Current.GetSingleResourceImage("PerCon001", enIconSize.Size48x48)

                    ElseIf byCon = 255 Then
                        Me.barScheda.StatoImage = My.Resources.StatoCon255s24
                        Me.barScheda.Stato = BaseApp.GetString("Non conforme")

                        Me.uEditorPericoloDS.Icona = absIconManager.Current.GetSingleResourceImage("PerCon255", enIconSize.Size48x48)

                    Else
                        Me.barScheda.StatoImage = My.Resources.StatoZZZs24
                        Me.barScheda.Stato = BaseApp.GetString("Conformità non esaminata")

                        Me.uEditorPericoloDS.Icona = absIconManager.Current.GetSingleResourceImage("PerCon000", enIconSize.Size48x48)

                    End If
                Else

                    ' For codes other than 1 only the conformity text is cleared. The bar's image
                    ' and menu layout keep whatever an earlier call set.
                    Me.barScheda.Stato = String.Empty

                End If

                'Stato scheda
                Me.barScheda.FirmaScheda = sFirma
                Me.barScheda.MansioneScheda = sMansione
                Me.barScheda.DataScheda = dtData

                ' Unlike the not-examined branch, the card container is attached first and then
                ' expanded, so the conformity panel becomes visible.
                If Me.cMainSplitExtender.DetailPanel.InnerSplitterContainer IsNot Me.cSchedaSplitExtender Then Me.cMainSplitExtender.DetailPanel.InnerSplitterContainer = Me.cSchedaSplitExtender
                Me.cSchedaSplitExtender.DetailPanel.Collapsed = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Selects the tab whose Tag is rowAR and rebuilds grdAR's schema from that AR's fields in
    ''' Ordine order. Passing Nothing empties the card detail panel.
    ''' </summary>
    Private Sub priViewAR(ByVal rowAR As cemfuDataSet.docFTVRSchedaARRow)

        If Me.SelectedPericolo Is Nothing Then Exit Sub

        If rowAR Is Nothing Then

            Me.cSchedaSplitExtender.DetailPanel.InnerControl = Nothing

        Else

            ' The handler is detached so that selecting a tab from code does not raise
            ' tabAR_SelectedTabChanged. The Finally block attaches it again.
            RemoveHandler Me.tabAR.SelectedTabChanged, AddressOf Me.tabAR_SelectedTabChanged
            Try

                ' The tab search runs only when the current tab belongs to another row. The
                ' selection is first cleared so that it stays empty if no button carries rowAR.
                If CType(Me.tabAR.SelectedTab, ToolStripItem).Tag IsNot rowAR Then

                    Me.tabAR.SelectedTab = Nothing

                    ' Selezione del tab relativo alla riga
                    For Each oItem As ToolStripItem In Me.tabAR.Items
                        If oItem.Tag IsNot Nothing AndAlso oItem.Tag Is rowAR AndAlso TypeOf (oItem) Is ToolStripButton Then
                            Me.tabAR.SelectedTab = CType(oItem, ToolStripButton)
                            Exit For
                        End If
                    Next oItem

                End If

                Dim oData As cemfuDataSet = Me.ConsumerDataSource
                ' The filter compares the field's parent AR key with the GUID in its text form.
                Dim sFilter As String = String.Format(" GUIDP_AR = '{0}' ", rowAR.GUID.ToString)
                Dim rowSchedaCampi() As cemfuDataSet.docFTVRSchedaARCampoRow = oData.docFTVRSchedaARCampo.Select(sFilter, " Ordine ASC ")
                Dim iTotCampi As Integer = If(rowSchedaCampi Is Nothing, 0, rowSchedaCampi.Length)

                If iTotCampi > 0 Then

                    Dim iIndex As Integer = 0

                    ' Controllo per eventuali campi EDI con due campi foto
                    sFilter &= " AND (Tipo = 'EDI' OR Tipo IS NULL) "
                    ' Fields with Tipo EDI or no Tipo take two grid slots, one for the text and
                    ' one for a photo, so they are counted a second time.
                    Dim oEDICampi() As cemfuDataSet.docFTVRSchedaARCampoRow = oData.docFTVRSchedaARCampo.Select(sFilter)
                    If oEDICampi IsNot Nothing Then iTotCampi += oEDICampi.Length

                    ' Example: three fields with types EDI, null and REQ match two rows in the
                    ' second query, so the schema gets 3 + 2 = 5 slots.
                    Me.grdAR.Schema.Count = iTotCampi
                    For Each rowSchedaCampo As cemfuDataSet.docFTVRSchedaARCampoRow In rowSchedaCampi
                        ' iIndex walks the schema slots, not the field rows, because an EDI field
                        ' uses two slots.
                        Dim oCampo As grdCampiRtfDataGridView.clCampo = Me.grdAR.Schema(iIndex)
                        If oCampo IsNot Nothing Then
                            ' A null Tipo is treated as EDI, the same rule the slot count above
                            ' uses.
                            Dim sTipo As String = If(rowSchedaCampo.IsTipoNull, "EDI", rowSchedaCampo.Tipo)
                            oCampo.GUID = rowSchedaCampo.GUID
                            oCampo.Tipo = sTipo
                            oCampo.Formato = If(rowSchedaCampo.IsFormatoNull, "RTF", rowSchedaCampo.Formato)
                            oCampo.Stato = If(rowSchedaCampo.IsStatoNull, "RWR", rowSchedaCampo.Stato)
                            oCampo.Titolo = If(rowSchedaCampo.IsTitoloNull, String.Empty, rowSchedaCampo.Titolo.Trim)
                            ' Paragraph tags become line breaks, so "<p>A</p><p>B</p>" is stored
                            ' as "<br>A<br>B".
                            oCampo.DS = If(rowSchedaCampo.IsDSNull, String.Empty, rowSchedaCampo.DS.Replace("<p>", "<br>").Replace("</p>", String.Empty))
                            oCampo.Valore = If(rowSchedaCampo.IsValoreNull, Nothing, rowSchedaCampo.Valore)
                            oCampo.Source = rowSchedaCampo

                            ' Gestione di eventuali campi EDI che richiedono la foto
                            If sTipo = "EDI" Then
                                ' The extra slot is a "PIC" entry that shares the field's GUID,
                                ' format, state and Source row but has no title, text or value.
                                iIndex += 1
                                oCampo = Me.grdAR.Schema(iIndex)
                                oCampo.GUID = rowSchedaCampo.GUID
                                oCampo.Tipo = "PIC"
                                oCampo.Formato = If(rowSchedaCampo.IsFormatoNull, "RTF", rowSchedaCampo.Formato)
                                oCampo.Stato = If(rowSchedaCampo.IsStatoNull, "RWR", rowSchedaCampo.Stato)
                                oCampo.Titolo = String.Empty
                                oCampo.DS = String.Empty
                                oCampo.Valore = Nothing
                                oCampo.Source = rowSchedaCampo
                            End If
                        End If
                        iIndex += 1
                    Next rowSchedaCampo

                Else

                    Me.grdAR.Schema.Count = 0

                End If

            Catch ex As Exception

                ' On any error the grid is emptied and the exception logged. The Finally block
                ' still refreshes the grid and shows it.
                Me.grdAR.Schema.Count = 0

                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

                AddHandler Me.tabAR.SelectedTabChanged, AddressOf Me.tabAR_SelectedTabChanged

                ' Aggiorna la tabella
                Me.grdAR.RefreshSchema()

                If Me.cSchedaSplitExtender.DetailPanel.InnerControl IsNot Me.grdAR Then
                    Me.cSchedaSplitExtender.DetailPanel.InnerControl = Me.grdAR
                End If

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Lists every AR row, with no revision filter.
    ''' </summary>
    Private Function priViewARList(ByVal rowsAR() As cemfuDataSet.docFTVRSchedaARRow) As cemfuDataSet.docFTVRSchedaARRow

        Return priViewARList(rowsAR, String.Empty)

    End Function

    ''' <summary>
    ''' The code is turned into two upper-case hex digits, so 1 becomes "01", 255 becomes "FF" and 0
    ''' becomes "00", and rows are matched on Revisione.
    ''' </summary>
    Private Function priViewARList(ByVal rowsAR() As cemfuDataSet.docFTVRSchedaARRow, ByVal byApp As Byte) As cemfuDataSet.docFTVRSchedaARRow

        Return priViewARList(rowsAR, String.Format("{0:X2}", byApp))

    End Function

    ''' <summary>
    ''' Rebuilds tabAR with one tab per matching AR row and returns the row of the first tab, or
    ''' Nothing when no row matches.
    ''' </summary>
    Private Function priViewARList(ByVal rowsAR() As cemfuDataSet.docFTVRSchedaARRow, ByVal sApp As String) As cemfuDataSet.docFTVRSchedaARRow

        Dim rowAR As cemfuDataSet.docFTVRSchedaARRow = Nothing

        ' The handler is detached and layout suspended while tabs are hidden, reused and selected.
        ' Both are restored after the Try block.
        RemoveHandler Me.tabAR.SelectedTabChanged, AddressOf Me.tabAR_SelectedTabChanged
        Me.tabAR.SuspendLayout()

        Try

            ' Ripristina i tab disponibili
            For Each oItem As ToolStripItem In Me.tabAR.Items
                ' Every tab button is hidden first, so tabs left over from a longer list stay
                ' hidden.
                If TypeOf (oItem) Is TabStripButton Then oItem.Visible = False
            Next oItem

            ' With no rows or the code "00", all tabs stay hidden, the selected tab is left as it
            ' was and Nothing is returned.
            If rowsAR IsNot Nothing AndAlso rowsAR.Length > 0 AndAlso sApp <> "00" Then

                Dim oAR As TabStripButton = Nothing
                Dim rowSelected As cemfuDataSet.docFTVRSchedaARRow = Nothing
                Dim iIndex As Integer = 0

                ' Rows are sorted by CI, with a null CI sorting as an empty string and so first.
                For Each rowAROnline As cemfuDataSet.docFTVRSchedaARRow In (From rowAROnlineTmp As cemfuDataSet.docFTVRSchedaARRow In rowsAR Order By If(rowAROnlineTmp.IsCINull, String.Empty, rowAROnlineTmp.CI))

                    ' Deleted rows are skipped, because their columns can no longer be read.
                    If rowAROnline.RowState <> DataRowState.Deleted Then

                        Dim sRevisione As String = If(rowAROnline.IsRevisioneNull, String.Empty, rowAROnline.Revisione)
                        ' An empty sApp accepts every row. Otherwise Revisione must equal it
                        ' exactly, for example "01".
                        If String.IsNullOrEmpty(sApp) OrElse sRevisione = sApp Then

                            ' Analisi del rischio
                            Dim sKeyTab As String = String.Format("VRPAG{0}", iIndex)
                            Dim oTabAR As TabStripButton = Nothing
                            Dim bAddTab As Boolean = False
                            ' Tabs are keyed by position ("VRPAG0", "VRPAG1", …), so an existing
                            ' button is reused and shown again with new text and a new Tag.
                            If Me.tabAR.Items.ContainsKey(sKeyTab) Then
                                oTabAR = Me.tabAR.Items(sKeyTab)
                                oTabAR.Visible = True
                            Else
                                oTabAR = New TabStripButton
                                oTabAR.Image = My.Resources.VRQTabs16
                                oTabAR.Name = sKeyTab
                                bAddTab = True
                            End If

                            If Not rowAROnline.IsCINull Then
                                oTabAR.Text = rowAROnline.CI
                                oTabAR.ToolTipText = BaseApp.GetStringFormat("Analisi del rischio (AR) '{0}'", rowAROnline.CI)
                            Else
                                ' With no CI the tab shows its position number instead.
                                oTabAR.Text = iIndex
                                oTabAR.ToolTipText = BaseApp.GetStringFormat("Analisi del rischio (AR) '{0}'", iIndex.ToString)
                            End If

                            oTabAR.Tag = rowAROnline
                            ' New buttons are inserted at their position, ahead of any non-tab
                            ' items in the strip.
                            If bAddTab Then Me.tabAR.Items.Insert(iIndex, oTabAR)

                            iIndex += 1

                            ' Memorizza l'oggetto che deve essere selezionato
                            If oAR Is Nothing Then
                                ' The first row in CI order becomes both the selected tab and the
                                ' return value.
                                oAR = oTabAR
                                rowSelected = rowAROnline
                            End If

                        End If

                    End If

                Next rowAROnline

                ' Visualizzazione analisi del rischio (AR)
                If oAR IsNot Nothing Then
                    Me.tabAR.SelectedTab = oAR
                    rowAR = rowSelected
                Else
                    Me.tabAR.SelectedTab = Nothing
                    rowAR = Nothing
                End If

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler Me.tabAR.SelectedTabChanged, AddressOf Me.tabAR_SelectedTabChanged
        End Try

        ' ResumeLayout(False) followed by PerformLayout applies the suspended layout once, after
        ' all tabs have changed.
        Me.tabAR.ResumeLayout(False)
        Me.tabAR.PerformLayout()

        Return rowAR

    End Function

#End Region

#Region "Eventi form"

    ''' <summary>
    ''' Counts cards by state for non-chapter hazards. The counters are reset first, so a zero
    ''' count is shown as zero.
    ''' </summary>
    Private Sub priViewCounter()

        Try

            Dim oData As cemfuDataSet = Me.ConsumerDataSource
            ' The total is the number of non-chapter hazards, so each such hazard is expected to
            ' have at most one VR2 card.
            Dim oPericoli() As cemfuDataSet.norPericoloRow = oData.norPericolo.Select(" Tipo <> 'CAP' ")

            If oPericoli IsNot Nothing AndAlso oPericoli.Length > 0 Then

                Dim iTotVR2 As Integer = oPericoli.Length

                ' Schede non applicabili dell'articolo
                Dim sFilterNA As String = " Tipo = 'VR2' and Applicabile = {0} "

                ' Schede conformi dell'articolo
                Dim sFilterCO As String = " Tipo = 'VR2' and (Applicabile = {0} and Conforme = {1}) "

                Dim rowSchede() As cemfuDataSet.docFTVRSchedaRow

                Me.SchedeNonApplicabili = 0
                Me.SchedeConformi = 0
                Me.SchedeNonConformi = 0
                Me.SchedeApplicabili = 0

                ' Cards with Applicabile 255 are counted as not applicable.
                rowSchede = oData.docFTVRScheda.Select(String.Format(sFilterNA, 255))
                Dim iTotApp As Integer = 0
                If rowSchede IsNot Nothing AndAlso rowSchede.Length > 0 Then
                    Me.SchedeNonApplicabili = rowSchede.Length
                End If

                ' Cards with Applicabile 1 are the applicable ones, and only they are split
                ' further by their Conforme code.
                rowSchede = oData.docFTVRScheda.Select(String.Format(sFilterNA, 1))
                If rowSchede IsNot Nothing AndAlso rowSchede.Length > 0 Then

                    iTotApp = rowSchede.Length

                    rowSchede = oData.docFTVRScheda.Select(String.Format(sFilterCO, 1, 1))
                    If rowSchede IsNot Nothing AndAlso rowSchede.Length > 0 Then
                        Me.SchedeConformi = rowSchede.Length
                    End If

                    rowSchede = oData.docFTVRScheda.Select(String.Format(sFilterCO, 1, 255))
                    If rowSchede IsNot Nothing AndAlso rowSchede.Length > 0 Then
                        Me.SchedeNonConformi = rowSchede.Length
                    End If

                    ' Applicable cards with no conformity verdict stay in SchedeApplicabili.
                    ' Example: 5 applicable, 3 compliant and 1 non-compliant leave 1.
                    Me.SchedeApplicabili = iTotApp - (Me.SchedeConformi + Me.SchedeNonConformi)

                End If

                ' Example: 10 hazards, 2 not-applicable cards and 5 applicable cards leave 3 not
                ' examined. When there are no non-chapter hazards, no counter is touched.
                Me.SchedeNonEsaminate = iTotVR2 - (Me.SchedeNonApplicabili + iTotApp)

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the header for the tree's second column: the SC2 model first, otherwise SC1.
    ''' </summary>
    Private Function priGetTreeSecondHeader() As String

        Dim sHeader As String

        sHeader = priGetTreeSecondHeader("SC2")

        If String.IsNullOrEmpty(sHeader) Then
            ' Prova se è richiesto il campo Requisiti (SC1)
            sHeader = priGetTreeSecondHeader("SC1")
            ' When the SC1 model gives any header, the generic localized "Requisiti" is used in
            ' place of it.
            If Not String.IsNullOrEmpty(sHeader) Then sHeader = BaseApp.GetString("Requisiti")
        End If

        Return sHeader

    End Function

    ''' <summary>
    ''' Uses only the first applicable card of the given model type, that card's first AR and the
    ''' first titled field of type REQ or PER.
    ''' </summary>
    Private Function priGetTreeSecondHeader(ByVal sTipoModello As String) As String

        ' Intestazione del secondo campo dello schema che deve essere stampato 
        Dim sHeader As String = BaseApp.GetString("Requisiti")

        Try

            Dim sFilter As String = " Tipo = '{0}' AND Applicabile = {1} "
            ' Only cards with Applicabile 1 are considered.
            Dim rowSchede() As cemfuDataSet.docFTVRSchedaRow = CType(Me.ConsumerDataSource, cemfuDataSet).docFTVRScheda.Select(String.Format(sFilter, sTipoModello, 1))
            Dim bContinue As Boolean = False

            ' Solo un unico modello valido
            If rowSchede IsNot Nothing AndAlso rowSchede.Length > 0 Then

                Dim rowsSchedeAR() As cemfuDataSet.docFTVRSchedaARRow = rowSchede(0).GetdocFTVRSchedaARRows
                If rowsSchedeAR IsNot Nothing AndAlso rowsSchedeAR.Length > 0 Then

                    Dim rowsCampi() As cemfuDataSet.docFTVRSchedaARCampoRow = rowsSchedeAR(0).GetdocFTVRSchedaARCampoRows
                    If rowsCampi IsNot Nothing AndAlso rowsCampi.Length > 0 Then

                        For Each rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow In rowsCampi

                            ' Verifica il titolo del campo del tipo REQ o PER
                            Dim sTitolo As String = If(rowCampo.IsTitoloNull, String.Empty, rowCampo.Titolo)
                            If Not String.IsNullOrEmpty(sTitolo) Then

                                'Tipo campo
                                Dim sTipo As String = If(rowCampo.IsTipoNull, "EDI", rowCampo.Tipo)
                                ' A REQ field is headed by its title. Each linked norma with a CI
                                ' replaces it, so with several links the last one with a CI wins.
                                If sTipo = "REQ" Then

                                    ' Legame con la norma
                                    Dim rowsrelARCampoNorma() As cemfuDataSet.relARCampoNormaRow = rowCampo.GetrelARCampoNormaRows
                                    ' Nome della norma da intestare
                                    sHeader = sTitolo
                                    If rowsrelARCampoNorma IsNot Nothing AndAlso rowsrelARCampoNorma.Length > 0 Then
                                        For Each rowrelARCampoNorma As cemfuDataSet.relARCampoNormaRow In rowsrelARCampoNorma
                                            If rowrelARCampoNorma.NormaRow IsNot Nothing AndAlso Not rowrelARCampoNorma.NormaRow.IsCINull Then
                                                ' Sostituisco con la norma al titolo
                                                sHeader = rowrelARCampoNorma.NormaRow.CI
                                            End If
                                        Next rowrelARCampoNorma
                                    End If

                                    bContinue = True

                                ElseIf sTipo = "PER" Then

                                    ' Tipo di campo legato al pericolo
                                    sHeader = sTitolo

                                    bContinue = True

                                End If

                                ' The loop stops at the first REQ or PER field with a title.
                                ' Untitled fields and other types, including a null type read as
                                ' EDI, are skipped.
                                If bContinue Then Exit For

                            End If

                        Next rowCampo

                    End If

                End If

            End If

            ' When no matching field is found the header is empty, which the caller reads as
            ' "model absent".
            If Not bContinue Then sHeader = String.Empty

        Catch ex As Exception
            ' An exception skips the emptying step above, so the header keeps the value it had, at
            ' first the localized "Requisiti".
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return sHeader

    End Function

#End Region

#Region "VR1"

    ''' <summary>
    ''' Carica la norma e le raccolte associate alla voce di rischio
    ''' </summary>
    Private Function priLoadNorma() As Boolean

        ' Returns True only when a norma key exists and Fill finishes without an exception.
        Dim bLoaded As Boolean = False

        Try

            ' Both a missing SelectedVR1 and a null norma key give Guid.Empty, and nothing is
            ' loaded.
            Dim guidNorma As Guid = If(Me.SelectedVR1 IsNot Nothing AndAlso Not Me.SelectedVR1.IsGUID_NormaNull, Me.SelectedVR1.GUID_Norma, Guid.Empty)

            If guidNorma <> Guid.Empty Then

                ' Raccolta o gruppo di raccolte
                Dim sRaccolta As String = If(Me.SelectedVR1 IsNot Nothing AndAlso Not Me.SelectedVR1.IsGruppoTematicoNull, Me.SelectedVR1.GruppoTematico, String.Empty)

                ' Carica i dati della norma
                Dim oNorma As Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)("Norma")
                ' The command fills the Norma, Requisito and Statistiche tables for the single
                ' norma identified by the key.
                Dim oSourceNorma As New Library.DataObjectCommand("FillNorma", guidNorma, New String() {"Norma", "Requisito", "Statistiche"})
                oSourceNorma.KeyType = Library.Enums.enKeyType.Item
                ' The requirement load is filtered by the item's GruppoTematico, or by an empty
                ' filter when it has none.
                With oSourceNorma.LoadParameters("Requisito")
                    .Configuration("FiltroRaccolte") = sRaccolta
                    .Configuration("Raccolte") = "RACCOLTE"
                End With
                ' The rows are filled into the form's shared ConsumerDataSource, so other views
                ' read them from there.
                oNorma.Fill(Me.ConsumerDataSource, oSourceNorma)

                bLoaded = True

            End If

        Catch ex As Exception
            ' On failure the method returns False, even if some rows were filled before the error.
            bLoaded = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bLoaded

    End Function

#End Region

#Region "VR2"

    ''' <summary>
    ''' Looks only in the rows already in memory.
    ''' </summary>
    Private Function priLoadPericoloSchede(ByVal rowPericolo As cemfuDataSet.norPericoloRow) As Tuple(Of cemfuDataSet.relVRSchedaPericoloRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow())
        Return priLoadPericoloSchede(rowPericolo, False)
    End Function

    ''' <summary>
    ''' Returns the link rows, their cards and the cards' AR rows. The card and AR arrays are
    ''' Nothing, not empty, when nothing is found. Any exception is logged and returns
    ''' Nothing.
    ''' </summary>
    Private Function priLoadPericoloSchede(ByVal rowPericolo As cemfuDataSet.norPericoloRow, ByVal boLoadFromDB As Boolean) As Tuple(Of cemfuDataSet.relVRSchedaPericoloRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow())

        Dim rowsRes As Tuple(Of cemfuDataSet.relVRSchedaPericoloRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow()) = Nothing

        Try

            ' Seleziona tutte le schede legati al pericolo specificato
            Dim rowsrelVRSchedaPericolo() As cemfuDataSet.relVRSchedaPericoloRow = rowPericolo.GetrelVRSchedaPericoloRows
            ' Without link rows and without boLoadFromDB the method returns Nothing.
            If rowsrelVRSchedaPericolo IsNot Nothing AndAlso rowsrelVRSchedaPericolo.Length > 0 Then

                Dim lSchede As List(Of cemfuDataSet.docFTVRSchedaRow) = Nothing
                Dim lSchedeAR As List(Of cemfuDataSet.docFTVRSchedaARRow) = Nothing

                Dim aSchede() As cemfuDataSet.docFTVRSchedaRow = Nothing
                Dim aSchedeAR() As cemfuDataSet.docFTVRSchedaARRow = Nothing

                For Each rowrelVRSchedaPericolo As cemfuDataSet.relVRSchedaPericoloRow In rowsrelVRSchedaPericolo

                    ' Links whose card row is missing are skipped, but they stay in the link array
                    ' of the result.
                    Dim rowScheda As cemfuDataSet.docFTVRSchedaRow = rowrelVRSchedaPericolo.docFTVRSchedaRow

                    If rowScheda IsNot Nothing Then

                        If lSchede Is Nothing Then
                            lSchede = New List(Of cemfuDataSet.docFTVRSchedaRow) From {rowScheda}
                        Else
                            ' A card reached through two links is added twice, and so are its AR
                            ' rows.
                            lSchede.Add(rowScheda)
                        End If

                        Dim rowsSchedaAR() As cemfuDataSet.docFTVRSchedaARRow = rowScheda.GetdocFTVRSchedaARRows
                        If rowsSchedaAR IsNot Nothing AndAlso rowsSchedaAR.Length > 0 Then

                            If lSchedeAR Is Nothing Then
                                lSchedeAR = New List(Of cemfuDataSet.docFTVRSchedaARRow)(rowsSchedaAR)
                            Else
                                lSchedeAR.AddRange(rowsSchedaAR)
                            End If

                        End If
                    End If

                Next rowrelVRSchedaPericolo

                aSchede = If(lSchede Is Nothing, Nothing, lSchede.ToArray)
                aSchedeAR = If(lSchedeAR Is Nothing, Nothing, lSchedeAR.ToArray)

                ' Only in "BACKGROUND" sync mode, and only when cards exist but none of them has
                ' AR rows, the AR rows are fetched through priLoadRequisitoSchedeAR under a wait
                ' cursor.
                If Me.SyncMode = "BACKGROUND" AndAlso aSchedeAR Is Nothing AndAlso aSchede IsNot Nothing Then

                    ' In Background lavora senza progress
                    Using oWait = New clWaitCursor

                        aSchedeAR = Me.priLoadRequisitoSchedeAR(aSchede)

                    End Using

                End If

                ' The tuple holds the links, the cards and the AR rows, in that order.
                rowsRes = New Tuple(Of cemfuDataSet.relVRSchedaPericoloRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow())(rowsrelVRSchedaPericolo, aSchede, aSchedeAR)

            ElseIf boLoadFromDB Then

                ' The nested call passes False, so the recursion goes at most one level deep.
                rowsRes = Me.priLoadPericoloSchede(rowPericolo, False)

            End If

        Catch ex As Exception
            rowsRes = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return rowsRes

    End Function

#End Region

End Class
