' Refresh logic for the requisite tree, the selected card's details and its VR tabs. priGetDS
' walks the dataset's Requisito rows in NodoSX order, drops rows by thematic group and card
' filters, and nests the rest into tvStruttura, setting each node's status icon and updating the
' card counters. When a requisite node is selected, priRefreshCardDetails loads its card's note,
' norm fields and control visibility, and for applicable cards calls priRefreshVRList. That method
' builds one tab per VR row and fills grdVR through priRefreshVRDetails. These methods share the
' form's SelectedNode, SelectedCard and SelectedRow, and they detach change handlers while writing
' to edit controls.
Option Explicit On 
Option Infer On
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Framework.UI.Shapes
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.TreeView
Imports Jallavik.Framework.UI.Grids
Imports Jallavik.Framework.UI.Application
Imports Jallavik.Framework.UI.Dialogs
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Extensions
Imports Jallavik.Framework.DataObjects.DBMS
Imports Jallavik.Framework.DataObjects.Interfaces
Imports Jallavik.Framework.DataObjects.Iterators
Imports Jallavik.Framework.Printing.Interfaces
Imports Jallavik.Framework.Printing.Classes
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.ReportsModels
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.DataObjects
Imports Jallavik.Macchine.Core.DataObjects.Iterators
Imports Jallavik.Macchine.Core.WinManager.Managers
Imports Jallavik.Macchine.Core.WinManager.Classes
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Partial Public Class frmDocAS
    Inherits Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit
    Implements Core.WinManager.Interfaces.IWinManagerReferenceWindow
    Implements Core.WinManager.Interfaces.IWinManagerReferenceSelection(Of Datasets.cemfuDataSet.docFTASSchedaVRRow)
#Region " Properties "
#End Region
#Region " Methods "
#Region " Refresh: Node Details "
    ''' <summary>
    ''' Shows the selected node's card. Chapter nodes and an empty selection leave every control as
    ''' it was. The card's Applicabile value drives the layout: 0 (or no card) hides the norm
    ''' fields, 1 shows the VR panel and tabs, and 255 shows only the note editor. Returns False and
    ''' logs the exception if any step throws.
    ''' </summary>
    Private Function priRefreshCardDetails() As Boolean
        Dim bSuccess As Boolean = True
        Try
            If Me.SelectedNode IsNot Nothing Then
                If Not Me.SelectedNode.IsCapitolo Then
                    Dim iApplicabile As Byte = 0
                    If SelectedCard IsNot Nothing Then
                        ' A null Applicabile counts as 0, so such a card is treated like one with
                        ' no applicability set.
                        iApplicabile = CByte(If(Not SelectedCard.IsApplicabileNull, SelectedCard.Applicabile, 0))
                        ' The change handler is detached while the stored note is loaded, so
                        ' filling the editor does not run rtfEditorNote_RTFTextChanged as if the
                        ' user had typed. It is reattached right after.
                        RemoveHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                        rtfEditorNote.Rtf = If(SelectedCard.IsNoteNull, String.Empty, SelectedCard.Note)
                        AddHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                        ' VR tabs exist only for applicable cards. In every other case SelectedRow
                        ' is cleared, so grdVR is hidden further down.
                        If iApplicabile = 1 Then
                            priRefreshVRList(SelectedCard)
                        Else
                            SelectedRow = Nothing
                        End If
                        priRefreshCardLabels()
                    Else
                        SelectedRow = Nothing
                    End If
                    ' These assignments run after priRefreshCardLabels, so they have the last word
                    ' on these controls. Fields are shown only when the card has a non-zero
                    ' Applicabile. The BC, C, CENELEC and "Altro" fields are also hidden when
                    ' Tipologia is "CKL".
                    labCEN.Visible = iApplicabile <> 0
                    labNormeBC.Visible = Tipologia <> "CKL" And iApplicabile <> 0
                    txtNormeBC.Visible = Tipologia <> "CKL" And iApplicabile <> 0
                    labNormeC.Visible = Tipologia <> "CKL" And iApplicabile <> 0
                    txtNormeC.Visible = Tipologia <> "CKL" And iApplicabile <> 0
                    labNormeA.Visible = iApplicabile <> 0
                    txtNormeA.Visible = iApplicabile <> 0
                    labCenelec.Visible = Tipologia <> "CKL" And iApplicabile <> 0
                    labAltro.Visible = Tipologia <> "CKL" And iApplicabile <> 0
                    txtNormeCENELEC.Visible = Tipologia <> "CKL" And iApplicabile <> 0
                    panSchedaDettagli.Visible = iApplicabile = 1
                    tabVR.Visible = iApplicabile = 1
                    grdVR.Visible = Me.SelectedRow IsNot Nothing
                    rtfEditorNote.Visible = iApplicabile = 255
                End If
            End If
        Catch ex As Exception
            ' On any exception the method logs it and returns False instead of propagating it to
            ' the caller.
            bSuccess = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bSuccess
    End Function
    ''' <summary>
    ''' Copies the selected card's date, signature and four norm texts into the buttons and text
    ''' boxes. With no card, only the two button captions change to placeholder text, and the norm
    ''' boxes keep their previous contents.
    ''' </summary>
    Private Function priRefreshCardLabels() As Boolean
        Dim bSuccess As Boolean = True
        Try
            ' The four norm boxes share txtNorme_TextChanged. It is detached so that loading
            ' stored values is not taken as a user edit.
            RemoveHandler txtNormeA.TextChanged, AddressOf txtNorme_TextChanged
            RemoveHandler txtNormeBC.TextChanged, AddressOf txtNorme_TextChanged
            RemoveHandler txtNormeCENELEC.TextChanged, AddressOf txtNorme_TextChanged
            RemoveHandler txtNormeC.TextChanged, AddressOf txtNorme_TextChanged
            If SelectedCard IsNot Nothing Then
                Dim strFirma As String = If(SelectedCard.IsFirmaNull, String.Empty, SelectedCard.Firma)
                ' The date caption falls back to the bare label when dtScheda is null. The date
                ' format string itself goes through GetString, so the format can be localized.
                buData.Text = If(SelectedCard.IsdtSchedaNull, GetString("Data scheda"), GetString("Data scheda") & ": " & SelectedCard.dtScheda.ToString(GetString("dd/MM/yyyy")))
                ' The signature button shows "Firma: <name>" only when Firma is non-null and
                ' non-empty. Otherwise it shows the generic "Firma tecnico" prompt.
                buTecnico.Text = If(String.IsNullOrEmpty(strFirma), GetString("Firma tecnico"), GetString("Firma") & ": " & SelectedCard.Firma)
                txtNormeA.Text = If(SelectedCard.IsNormeANull, String.Empty, SelectedCard.NormeA)
                txtNormeBC.Text = If(SelectedCard.IsNormeBCNull, String.Empty, SelectedCard.NormeBC)
                txtNormeCENELEC.Text = If(SelectedCard.IsNormeCENELECNull, String.Empty, SelectedCard.NormeCENELEC)
                txtNormeC.Text = If(SelectedCard.IsNormeCNull, String.Empty, SelectedCard.NormeC)
                txtNormeA.Visible = txtNormeA.Enabled
                labNormeA.Visible = txtNormeA.Enabled
            Else
                buData.Text = GetString("Nessuna scheda")
                buTecnico.Text = GetString("Nessun autore")
            End If
        Catch ex As Exception
            bSuccess = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Reattaching in Finally restores the handlers even when loading throws, so user edits
            ' are tracked again afterwards.
            AddHandler txtNormeA.TextChanged, AddressOf txtNorme_TextChanged
            AddHandler txtNormeBC.TextChanged, AddressOf txtNorme_TextChanged
            AddHandler txtNormeCENELEC.TextChanged, AddressOf txtNorme_TextChanged
            AddHandler txtNormeC.TextChanged, AddressOf txtNorme_TextChanged
        End Try
        Return bSuccess
    End Function
#End Region
#Region " Refresh: Node VR "
    ''' <summary>
    ''' Builds one tab per non-deleted VR row of SelectedCard and selects the last one. Tab buttons
    ''' are kept and reused by key instead of being removed. Each button's Tag holds its row, and
    ''' the options button and grid are shown only when at least one row exists.
    ''' </summary>
    Private Function priRefreshVRList(rowScheda As docFTASSchedaRow) As Boolean
        Dim bSuccess As Boolean = True
        Try
            tabVR.SuspendLayout()
            ' Every existing tab button is hidden first. Only those matching a current row are
            ' made visible again, so tabs left over from a card with more rows disappear.
            For Each itmElem As ToolStripItem In tabVR.Items
                If TypeOf (itmElem) Is TabStripButton Then
                    itmElem.Visible = False
                End If
            Next
            Dim newItem As TabStripButton = Nothing
            Dim rowValue As docFTASSchedaVRRow = Nothing
            Dim iCounter As Integer = 0
            ' iCounter advances for deleted rows too, so keys and fallback captions follow each
            ' row's position among all child rows. Example: rows A (CI "1.1"), B (deleted) and C
            ' (no CI) produce VRPAG0 captioned "1.1" and VRPAG2 captioned "2", and B gets nothing.
            For Each rowValutazione As docFTASSchedaVRRow In SelectedCard.GetChildRows("FK_docFTASSchedaVR_docFTASScheda")
                If rowValutazione.RowState <> DataRowState.Deleted Then
                    Dim strKey As String = "VRPAG" & CStr(iCounter)
                    newItem = Nothing
                    Dim bIstanza As Boolean = False
                    ' An existing button with the same key is reused and revealed again. Only a
                    ' missing key creates a new button, which is inserted at position iCounter.
                    If tabVR.Items.ContainsKey(strKey) Then
                        newItem = CType(tabVR.Items(strKey), TabStripButton)
                        newItem.Visible = True
                    Else
                        newItem = New TabStripButton() With {.Image = My.Resources.VRQTabs16, .Name = strKey}
                        bIstanza = True
                    End If
                    newItem = CType(newItem, TabStripButton)
                    rowValue = rowValutazione
                    ' The caption is the row's CI when it has one, otherwise the row's position
                    ' number. The tooltip uses the same text.
                    If Not rowValutazione.IsCINull Then
                        newItem.Text = rowValutazione.CI
                        newItem.ToolTipText = Framework.App.BaseApp.GetStringFormat("Valutazione requisito '{0}'", rowValutazione.CI)
                    Else
                        newItem.Text = CStr(iCounter)
                        newItem.ToolTipText = Framework.App.BaseApp.GetStringFormat("Valutazione requisito '{0}'", iCounter.ToString)
                    End If
                    newItem.Tag = rowValutazione
                    If bIstanza Then tabVR.Items.Insert(iCounter, newItem)
                End If
                iCounter += 1
            Next
            ' After the loop, newItem and rowValue refer to the last non-deleted row. Both stay
            ' Nothing when the card has no live VR rows.
            buVROpzioni.Visible = newItem IsNot Nothing
            If newItem IsNot Nothing Then
                ' Selecting the last tab is left to the tab strip's own selection handling. When
                ' that tab is already selected, the selection does not change, so the row and the
                ' grid are loaded here directly.
                If tabVR.SelectedTab IsNot newItem Then
                    tabVR.SelectedTab = newItem
                Else
                    SelectedRow = rowValue
                    priRefreshVRDetails()
                End If
                grdVR.Visible = True
            Else
                SelectedRow = Nothing
                grdVR.Visible = False
            End If
        Catch ex As Exception
            bSuccess = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Layout resumes in Finally, so the tab strip is never left suspended after an
            ' exception.
            tabVR.ResumeLayout()
        End Try
        Return bSuccess
    End Function
    ''' <summary>
    ''' Computes one grdVR cell for the selected VR row and writes it as the cell's value. Some
    ''' fields are wrapped in a fixed RTF header and footer, and some are used as stored. When no
    ''' row is selected, the cell is set to an empty string.
    ''' </summary>
    Private Sub priRefreshVRDetails(iCampo As enASFieldTypes)
        Dim strValue As String = String.Empty
        ' The header declares a single Tahoma font at \fs16 (8 pt, because RTF sizes are in
        ' half-points). The footer closes the paragraph and the group. Text placed between them
        ' must already be RTF-escaped.
        Const strRTFBefore As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}\viewkind4\uc1\pard\f0\fs16 "
        Const strRTFAfter As String = "\par}"
        If Me.SelectedRow IsNot Nothing Then
            Select Case iCampo
                Case enASFieldTypes.CondizioneOperativa
                    ' Checked flags are joined with "; ", and every item after the first is
                    ' lowercased. Example: with flCondOp01 and flCondOp03 set and Condizioni
                    ' "Pulizia", the result is "Normale; emergenza; pulizia".
                    If Not SelectedRow.IsflCondOp01Null AndAlso SelectedRow.flCondOp01 Then strValue = GetString("Normale")
                    If Not SelectedRow.IsflCondOp02Null AndAlso SelectedRow.flCondOp02 Then strValue = If(String.IsNullOrEmpty(strValue), GetString("Manutenzione"), strValue & "; " & GetString("Manutenzione").ToLower)
                    If Not SelectedRow.IsflCondOp03Null AndAlso SelectedRow.flCondOp03 Then strValue = If(String.IsNullOrEmpty(strValue), GetString("Emergenza"), strValue & "; " & GetString("Emergenza").ToLower)
                    If Not SelectedRow.IsCondizioniNull Then strValue = If(String.IsNullOrEmpty(strValue), SelectedRow.Condizioni, strValue & "; " & SelectedRow.Condizioni.ToLower)
                    ' The text is wrapped in RTF only when something was collected, so a row with
                    ' no conditions leaves the cell empty.
                    If Not String.IsNullOrEmpty(strValue) Then strValue = strRTFBefore & strValue & strRTFAfter
                Case enASFieldTypes.Indicazioni
                    If Not SelectedRow.IsIndicazioniManualeNull Then
                        strValue = SelectedRow.IndicazioniManuale
                    End If
                Case enASFieldTypes.Localizzazione
                    If Not SelectedRow.IsLocalizzazionePericoloNull Then
                        strValue = SelectedRow.LocalizzazionePericolo
                    End If
                Case enASFieldTypes.Note
                    If Not SelectedRow.IsNoteNull Then
                        strValue = SelectedRow.Note
                    End If
                Case enASFieldTypes.Pericoli
                    ' Pericoli and Requisiti are always wrapped, so the cell holds an RTF document
                    ' even when the generator returns no text.
                    strValue = strRTFBefore & RTFGenerator.GetVRFieldPericoli(SelectedRow, False) & strRTFAfter
                Case enASFieldTypes.Provvedimenti
                    If Not SelectedRow.IsProvvedimentiNull Then
                        strValue = SelectedRow.Provvedimenti
                    End If
                Case enASFieldTypes.RischioResiduo
                    If Not SelectedRow.IsRischioResiduoNull Then
                        strValue = SelectedRow.RischioResiduo
                    End If
                Case enASFieldTypes.Segnaletica
                    Dim newImage As Image = Nothing
                    ' The signage is drawn as an image 32 pixels narrower than the grid, on a
                    ' fully transparent background. It is stored as the cell's alternative
                    ' picture, and strValue stays empty, so the cell's text value is cleared.
                    RTFGenerator.GetVRFieldSegnaletica(SelectedRow, True, grdVR.Width - 32, System.Drawing.Color.FromArgb(0, 255, 255, 255), newImage)
                    grdVR.CellAlternativePicture(iCampo) = newImage
                Case enASFieldTypes.StimaRischio1, enASFieldTypes.StimaRischio2
                    Dim strStima As String = String.Empty
                    Dim strNote As String = String.Empty
                    ' StimaRischio1 reads the initial estimate and StimaRischio2 the final one.
                    ' Each note is read only when its estimate is present, so a note without an
                    ' estimate is never shown.
                    If iCampo = enASFieldTypes.StimaRischio1 Then
                        If Not SelectedRow.IsStimaRischioInizialeNull Then
                            strStima = SelectedRow.StimaRischioIniziale
                            If Not SelectedRow.IsNoteStimaRischioInizialeNull Then
                                strNote = SelectedRow.NoteStimaRischioIniziale.Trim
                            End If
                        End If
                    ElseIf iCampo = enASFieldTypes.StimaRischio2 Then
                        If Not SelectedRow.IsStimaRischioFinaleNull Then
                            strStima = SelectedRow.StimaRischioFinale
                            If Not SelectedRow.IsNoteStimaRischioFinaleNull Then
                                strNote = SelectedRow.NoteStimaRischioFinale.Trim
                            End If
                        End If
                    End If
                    ' An empty or missing estimate leaves strValue empty, which clears the cell.
                    If Not String.IsNullOrEmpty(strStima) Then
                        Dim strStimaRTF As String = String.Empty
                        ' Two paragraph breaks are added before the closing group only when a note
                        ' follows, to separate the note from the estimate.
                        Dim strNoteFooter As String = If(String.IsNullOrEmpty(strNote), String.Empty, "\par\par")
                        ' Estimates containing "SRv3" go to the ISO parser; any other text is
                        ' treated as the old CALVIVAN format.
                        If strStima.Contains("SRv3") Then
                            'Nuovo formato (ISO-SRv3)
                            Dim currentParser As New clISOStimaParser(strStima)
                            strStimaRTF = strRTFBefore & currentParser.ToFormattedString("RTF") & strNoteFooter & strRTFAfter
                        Else
                            'Vecchio formato (CALVIVAN-SR)
                            Dim currentParser As New clCALVIVANStimaParser
                            strStimaRTF = strRTFBefore & currentParser.ToStringExternal(strStima) & strNoteFooter & strRTFAfter
                        End If
                        ' The note is appended through the RTFInternal control, and its resulting
                        ' RTF becomes the cell value. The note is passed to AppendRtf as stored.
                        Try
                            If Not String.IsNullOrEmpty(strNote) Then
                                RTFInternal.Rtf = strStimaRTF
                                RTFInternal.AppendRtf(strNote)
                                strValue = RTFInternal.Rtf
                            End If
                        Catch ex As Exception
                            strValue = String.Empty
                        Finally
                            ' If there is no note, or appending it threw, strValue is still empty
                            ' here. The formatted estimate without the note is then used instead.
                            If String.IsNullOrEmpty(strValue) Then
                                strValue = strStimaRTF
                            End If
                        End Try
                    End If
                Case enASFieldTypes.Requisiti
                    strValue = strRTFBefore & RTFGenerator.GetVRFieldRequisiti(SelectedRow, False) & strRTFAfter
            End Select
        End If
        grdVR.CellValue(iCampo) = strValue
    End Sub
    ''' <summary>
    ''' Refreshes or clears all eleven VR fields of grdVR from SelectedRow. This is called after
    ''' SelectedRow changes.
    ''' </summary>
    Private Sub priRefreshVRDetails()
#Disable Warning BC42016
        If Me.SelectedRow IsNot Nothing Then
            priRefreshVRDetails(enASFieldTypes.CondizioneOperativa)
            priRefreshVRDetails(enASFieldTypes.Indicazioni)
            priRefreshVRDetails(enASFieldTypes.Localizzazione)
            priRefreshVRDetails(enASFieldTypes.Note)
            priRefreshVRDetails(enASFieldTypes.Pericoli)
            priRefreshVRDetails(enASFieldTypes.Provvedimenti)
            priRefreshVRDetails(enASFieldTypes.RischioResiduo)
            priRefreshVRDetails(enASFieldTypes.Segnaletica)
            priRefreshVRDetails(enASFieldTypes.StimaRischio1)
            priRefreshVRDetails(enASFieldTypes.StimaRischio2)
            priRefreshVRDetails(enASFieldTypes.Requisiti)
        Else
            ' With no row selected, every field's text value is blanked directly instead of going
            ' through the per-field method.
            grdVR.CellValue(enASFieldTypes.CondizioneOperativa) = String.Empty
            grdVR.CellValue(enASFieldTypes.Indicazioni) = String.Empty
            grdVR.CellValue(enASFieldTypes.Localizzazione) = String.Empty
            grdVR.CellValue(enASFieldTypes.Note) = String.Empty
            grdVR.CellValue(enASFieldTypes.Pericoli) = String.Empty
            grdVR.CellValue(enASFieldTypes.Provvedimenti) = String.Empty
            grdVR.CellValue(enASFieldTypes.RischioResiduo) = String.Empty
            grdVR.CellValue(enASFieldTypes.Segnaletica) = String.Empty
            grdVR.CellValue(enASFieldTypes.StimaRischio1) = String.Empty
            grdVR.CellValue(enASFieldTypes.StimaRischio2) = String.Empty
            grdVR.CellValue(enASFieldTypes.Requisiti) = String.Empty
        End If
#Enable Warning BC42016
    End Sub
#End Region
#Region " Refresh: Tree "
    ''' <summary>
    ''' Rebuilds tvStruttura from the dataset's Requisito rows and rebuilds lisIndexNodes alongside
    ''' it. Each kept row becomes a clNodoNorma, and the nesting comes from its NodoSX/NodoDX
    ''' bounds. Filtering, icons and counters are delegated to the helpers below.
    ''' </summary>
    Private Function priGetDS() As Boolean
        Dim bSuccess As Boolean
        Try
            tvStruttura.SuspendLayout()
            Dim stkNodes As New Stack(Of clNodoNorma)
            Dim dsTemporanea As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
            Dim strRelationName As String = "FK_docFTASScheda_Requisito"
            ' The card filters take part only when at least one of the five filter buttons is
            ' checked. Otherwise every requisite passes, whatever state its card is in.
            Dim bFiltriSchedaAttivi As Boolean = _
                buFilterA000.Checked Or _
                buFilterA255.Checked Or _
                buFilterC000.Checked Or _
                buFilterC001.Checked Or _
                buFilterC255.Checked
            Dim tblSchede = dsTemporanea.docFTASScheda
            Dim strFiltroValutazione As String = String.Empty
            ' lisIndexNodes receives the added nodes in the order they are added to the tree.
            If lisIndexNodes IsNot Nothing Then
                lisIndexNodes.Clear()
            Else
                lisIndexNodes = New List(Of clNodoNorma)
            End If
            ' The counters start from zero because the priGetDS overload adjusts them node by node
            ' through priRefreshCounters.
            SchedeApplicabili = 0
            SchedeConformi = 0
            SchedeNonApplicabili = 0
            SchedeNonConformi = 0
            SchedeNonEsaminate = 0
            Try
                Dim guidNorma As Guid = Guid.Empty
                If Me.SelectedDocument IsNot Nothing Then
                    ' Rows are limited to the norm of the selected document's first docFTAS row.
                    ' If reading it throws, the filter stays empty and every Requisito row is
                    ' read.
                    guidNorma = Me.SelectedDocument.GetdocFTASRows(0).GUID_Norma
                    strFiltroValutazione = " GUIDP_Norma = '" & guidNorma.ToString & "' "
                End If
            Catch ex As Exception
                strFiltroValutazione = String.Empty
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            ' Sorting by NodoSX ascending puts every parent before its descendants, which the
            ' stack-based placement below relies on.
            For Each rowRequisito As RequisitoRow In CType(dsTemporanea.Requisito.Select(strFiltroValutazione, " NodoSX ASC "), RequisitoRow())
                If Not priEscludiRequisito(rowRequisito) Then
                    Dim nodeRequisito As New clNodoNorma
                    Dim bAggiunto As Boolean = False
                    Dim bEscludi As Boolean = False
                    ' Chapters are filled but never filtered by card state. bAggiunto and bEscludi
                    ' are reset so that every chapter that passed the group filter is placed in
                    ' the tree.
                    If rowRequisito.Tipo = "CAP" Then
                        'Nodo che identifica un capitolo: viene aggiunto come nodo radice
                        Dim rowScheda As docFTASSchedaRow = Nothing
                        priGetDS(nodeRequisito, rowRequisito, rowScheda)
                        bAggiunto = False
                        bEscludi = False
                    Else
                        'Requisito
                        Dim rowScheda As docFTASSchedaRow = Nothing
                        ' Only the first card of the requisite is used. The loop exits right after
                        ' assigning it, and rowScheda stays Nothing when the requisite has no
                        ' cards.
                        For Each rowScheda In rowRequisito.GetChildRows(strRelationName)
                            Exit For
                        Next
                        ''ATTENZIONE: AL MOMENTO IL DOCUMENTO DI ANALISI REALIZZA UN FILTRO SOLO SULLE SCHEDE
                        bEscludi = bFiltriSchedaAttivi
                        If bEscludi Then bEscludi = priEscludiScheda(rowScheda)
                        ' The overload returns False on every path, so a requisite that is not
                        ' excluded always reaches the placement loop.
                        If Not bEscludi Then bAggiunto = priGetDS(nodeRequisito, rowRequisito, rowScheda)
                    End If
                    ' Nodes are popped from the stack until the top one's NodoDX is at least the
                    ' new node's NodoDX. That node becomes the parent, and an empty stack makes a
                    ' root. Example with A(1,10), B(2,5), C(6,9), D(11,12): B goes under A; C pops
                    ' B and goes under A; D pops C and A and becomes a root.
                    If Not bEscludi AndAlso Not bAggiunto Then
                        Do
                            If stkNodes.Count = 0 Then
                                'Primo nodo
                                tvStruttura.Nodes.Add(nodeRequisito)
                                lisIndexNodes.Add(nodeRequisito)
                                stkNodes.Push(nodeRequisito)
                                bAggiunto = True
                            Else
                                Dim nodeEstratto As clNodoNorma = stkNodes.Peek
                                If nodeRequisito.NodoDX > nodeEstratto.NodoDX Then
                                    stkNodes.Pop()
                                Else
                                    nodeEstratto.Nodes.Add(nodeRequisito)
                                    lisIndexNodes.Add(nodeRequisito)
                                    stkNodes.Push(nodeRequisito)
                                    nodeRequisito.InnerIndex = nodeRequisito.InnerIndex
                                    bAggiunto = True
                                End If
                            End If
                        Loop While bAggiunto = False
                    End If
                End If
            Next
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            tvStruttura.ResumeLayout()
            ' Previous/next navigation is enabled only when at least two cards were counted across
            ' all five states.
            buPrevious.Enabled = SchedeApplicabili + SchedeConformi + SchedeNonApplicabili + SchedeNonConformi + SchedeNonEsaminate >= 2
            buNext.Enabled = buPrevious.Enabled
            mnuViewNext.Enabled = buPrevious.Enabled
            mnuViewPrevious.Enabled = buPrevious.Enabled
        End Try
        Return bSuccess
    End Function
    ''' <summary>
    ''' Copies a Requisito row's key, type, numbering and bounds into nNodo and sets its status icon
    ''' from rowScheda. The old and new icon indexes are passed to priRefreshCounters.
    ''' </summary>
    Private Function priGetDS(ByRef nNodo As clNodoNorma, ByRef rowReq As RequisitoRow, ByRef rowScheda As docFTASSchedaRow) As Boolean
        Dim bCancellato As Boolean = False
        Try
            nNodo.Name = rowReq.GUID.ToString 'Come chiave sull'albero (nella proprietà Name del nodo) utilizzo il GUID del record nella tabella
            nNodo.GUID = rowReq.GUID
            ' A null Tipo is treated as a chapter. Only requisites get a card number, with a null
            ' Scheda counted as 0.
            If Not rowReq.IsTipoNull Then
                If rowReq.Tipo = "CAP" Then
                    nNodo.IsCapitolo = True
                Else
                    nNodo.IsCapitolo = False
                    nNodo.Scheda = CInt(If(rowReq.IsSchedaNull, 0, rowReq.Scheda))
                End If
            Else
                nNodo.IsCapitolo = True
            End If
            ' CI is copied only when the row marks it as customized.
            If Not rowReq.IsCINull AndAlso Not rowReq.IsflCIPersonalizzatoNull AndAlso rowReq.flCIPersonalizzato Then nNodo.CI = rowReq.CI
            nNodo.NodoDX = If(rowReq.IsNodoDXNull, 0, rowReq.NodoDX)
            nNodo.NodoSX = If(rowReq.IsNodoSXNull, 0, rowReq.NodoSX)
            nNodo.Title = If(rowReq.IsTitoloNull, String.Empty, rowReq.Titolo)
            nNodo.InnerIndex = rowReq.NumerazioneInterna
            nNodo.InnerIndexCopy = rowReq.NumerazioneInternaCopia
            If Not rowReq.IsTipoNumerazioneNull Then
                ' A numeric TipoNumerazione is cast to enTipoNumerazione. Non-numeric or null
                ' values fall back to 0.
                If IsNumeric(rowReq.TipoNumerazione) Then
                    nNodo.TipoNumerazione = CType(rowReq.TipoNumerazione, Core.UI.enTipoNumerazione)
                Else
                    nNodo.TipoNumerazione = 0
                End If
            Else
                nNodo.TipoNumerazione = 0
            End If
            ' A null separator defaults to ".".
            nNodo.Separator = If(rowReq.IsSeparatoreNull, ".", rowReq.Separatore)
            ' The icon index before this call is kept, so priRefreshCounters can see the state the
            ' node leaves as well as the one it enters.
            Dim iOldValue As Integer = nNodo.ImageIndex
            If rowScheda IsNot Nothing Then
                Dim bApplicabile As Byte = 0
                If Not rowScheda.IsApplicabileNull Then bApplicabile = rowScheda.Applicabile
                ' Icon by card state: Applicabile 1 with Conforme 1 uses 4, with 255 uses 5, and
                ' with any other value or null uses 3. Applicabile 255 uses 2. Any other
                ' Applicabile, including null, uses 1.
                Select Case bApplicabile
                    Case 1
                        Dim bConforme As Byte = 0
                        If Not rowScheda.IsConformeNull Then bConforme = rowScheda.Conforme
                        Select Case bConforme
                            Case 1
                                nNodo.ImageIndex = 4
                                nNodo.SelectedImageIndex = 4
                            Case 255
                                nNodo.ImageIndex = 5
                                nNodo.SelectedImageIndex = 5
                            Case Else
                                nNodo.ImageIndex = 3
                                nNodo.SelectedImageIndex = 3
                        End Select
                    Case 255
                        nNodo.ImageIndex = 2
                        nNodo.SelectedImageIndex = 2
                    Case Else
                        nNodo.ImageIndex = 1
                        nNodo.SelectedImageIndex = 1
                End Select
            Else
                'Nel caso in cui si stia trattando un nodo senza scheda:
                '1) Non attribuisco alcuna icona a un capitolo (in quanto già contiene il valore corretto in `iOldValue`)
                '2) Attribuisco l'icona di "Scheda non esaminata" a un requisito libero senza schede
                If Not nNodo.IsCapitolo Then
                    nNodo.ImageIndex = 1
                    nNodo.SelectedImageIndex = 1
                End If
            End If
            priRefreshCounters(iOldValue, nNodo.ImageIndex)
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bCancellato
    End Function
    ''' <summary>
    ''' Applies the thematic group combo. Returns True to drop the requisite. Nothing is dropped
    ''' when no group is selected (index 0 or below) or when the row has no group.
    ''' </summary>
    Private Function priEscludiRequisito(ByRef rowReq As RequisitoRow) As Boolean
        Dim bEscludi As Boolean
        If comGruppo.SelectedIndex <= 0 Then
            bEscludi = False
        ElseIf rowReq.IsGruppoTematicoNull Then
            bEscludi = False
        Else
            Dim strGruppoTematicoCombo As String = comGruppo.SelectedItem.ToString
            ' The combo text has "EHSR" replaced by "RESS" before matching. Rows are therefore
            ' compared against the "RESS" form of the selected group.
            If strGruppoTematicoCombo.Contains("EHSR") Then
                strGruppoTematicoCombo = strGruppoTematicoCombo.Replace("EHSR", "RESS")
            End If
            Dim strGruppoTematicoRiga As String = rowReq.GruppoTematico.Trim
            ' Case-insensitive containment: the trimmed row group must occur inside the combo
            ' text. Example: combo "RESS 1.1" keeps a row with group "1.1" and drops one with
            ' group "2.3". An empty row group gives a positive InStr result, so the row is kept.
            bEscludi = InStr(strGruppoTematicoCombo, strGruppoTematicoRiga, CompareMethod.Text) <= 0
        End If
        Return bEscludi
    End Function
    ''' <summary>
    ''' Decides whether a requisite's card fails the active card filters, returning True to drop it.
    ''' It is called only when at least one filter is checked. Cards go through applicability first,
    ''' and only cards that are neither 0 nor 255 are checked for conformity.
    ''' </summary>
    Private Function priEscludiScheda(ByRef rowScheda As docFTASSchedaRow) As Boolean
        Dim bEscludi As Boolean
        ' With A000 checked, a missing card, a null Applicabile or an Applicabile of 0 is kept.
        If buFilterA000.Checked Then
            If rowScheda Is Nothing Then
                Return False
            ElseIf rowScheda.IsApplicabileNull Then
                Return False
            ElseIf rowScheda.Applicabile = 0 Then
                Return False
            End If
        End If
        ' Without A000, those same cards are dropped.
        If rowScheda Is Nothing Then
            bEscludi = True
        ElseIf rowScheda.IsApplicabileNull Then
            bEscludi = True
        ElseIf rowScheda.Applicabile = 0 Then
            bEscludi = True
        ElseIf buFilterA255.Checked AndAlso rowScheda.Applicabile = 255 Then
            bEscludi = False
        ElseIf rowScheda.Applicabile = 255 Then
            bEscludi = True
        Else
            ' With C000 checked, a null or 0 Conforme is kept.
            If buFilterC000.Checked Then
                If rowScheda.IsConformeNull Then
                    Return False
                ElseIf rowScheda.Conforme = 0 Then
                    Return False
                End If
            End If
            ' Otherwise a card is kept only if Conforme is 1 with C001 checked or 255 with C255
            ' checked. Example: with only C001 checked, a card with Applicabile 1 and Conforme 255
            ' is dropped.
            If rowScheda.IsConformeNull Then
                bEscludi = True
            ElseIf rowScheda.Conforme = 0 Then
                bEscludi = True
            ElseIf buFilterC001.Checked AndAlso rowScheda.Conforme = 1 Then
                bEscludi = False
            ElseIf buFilterC255.Checked AndAlso rowScheda.Conforme = 255 Then
                bEscludi = False
            Else
                bEscludi = True
            End If
        End If
        Return bEscludi
    End Function
#End Region
#End Region
End Class
