' The card and assessment helpers of the AS window (analisi prioristica). frmDocAS calls them from its menus, toolbar,
' grid and Load (applicability and conformity of one or of the checked cards, new/rename/delete of the assessments
' of a card, deleting a card, writing an edited grid cell back, the grid rows and the three layouts, the picture
' and text-model providers of its rich text editors).
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core

Partial Public Class frmDocAS

#Region " Applicabilità e conformità "

    ''' <summary>
    ''' "S000", "S001" and "S255" stand for 0 (not examined), 1 and 255; anything else gives Nothing.
    ''' </summary>
    Private Shared Function priCodiceStato(sCodice As String) As Byte?
        Select Case If(sCodice, String.Empty).Trim.ToUpperInvariant
            Case "S000" : Return 0
            Case "S001" : Return 1
            Case "S255" : Return 255
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets applicability and/or conformity (an empty code leaves that value as it is) on the card of the
    ''' selected requirement, creating the card when the requirement has none.
    ''' </summary>
    Private Function priSetAppCon(sApplicabile As String, sConforme As String) As Boolean
        If Me.SelectedNode Is Nothing OrElse Me.SelectedNode.IsCapitolo OrElse Me.SelectedReq Is Nothing Then Return False
        Dim boChanged As Boolean = priSetAppCon(Me.SelectedNode, Me.SelectedReq, sApplicabile, sConforme)
        ' Reassigning the card refreshes the icon, the footer and the card details.
        If boChanged Then Me.SelectedCard = priGetScheda(Me.SelectedReq, False)
        Return boChanged
    End Function

    ''' <summary>
    ''' The same on every checked requirement, or on the selected one when none is checked. Conformity is
    ''' set only on applicable cards. Returns how many cards changed.
    ''' </summary>
    Private Function priMultiSetAppCon(sApplicabile As String, sConforme As String) As Integer
        Dim iChanged As Integer = 0
        Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
        Try
            If dicCheckedNodes.Count = 0 Then
                If priSetAppCon(sApplicabile, sConforme) Then iChanged = 1
            Else
                For Each nNodo As clNodoNorma In dicCheckedNodes.Values
                    Dim rowReq As RequisitoRow = ds.Requisito.FindByGUID(nNodo.GUID)
                    If rowReq IsNot Nothing AndAlso priSetAppCon(nNodo, rowReq, sApplicabile, sConforme) Then iChanged += 1
                Next
                If Me.SelectedNode IsNot Nothing AndAlso Not Me.SelectedNode.IsCapitolo AndAlso Me.SelectedReq IsNot Nothing Then
                    Me.SelectedCard = priGetScheda(Me.SelectedReq, False)
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return iChanged
    End Function

    Private Function priSetAppCon(nNodo As clNodoNorma, rowReq As RequisitoRow, sApplicabile As String, sConforme As String) As Boolean
        Dim bApp As Byte? = priCodiceStato(sApplicabile)
        Dim bCon As Byte? = priCodiceStato(sConforme)
        If Not bApp.HasValue AndAlso Not bCon.HasValue Then Return False

        Dim rowScheda As docFTASSchedaRow = priGetScheda(rowReq, bApp.HasValue)
        If rowScheda Is Nothing Then Return False
        Dim boChanged As Boolean = False

        If bApp.HasValue AndAlso (rowScheda.IsApplicabileNull OrElse rowScheda.Applicabile <> bApp.Value) Then
            rowScheda.Applicabile = bApp.Value
            boChanged = True
        End If
        If bCon.HasValue Then
            ' Only an applicable card has a conformity.
            If rowScheda.IsApplicabileNull OrElse rowScheda.Applicabile <> enApplicabile.SI Then Return boChanged
            If rowScheda.IsConformeNull OrElse rowScheda.Conforme <> bCon.Value Then
                rowScheda.Conforme = bCon.Value
                boChanged = True
            End If
        End If
        ' Icon and counters follow the card.
        If boChanged Then priGetDS(nNodo, rowReq, rowScheda)
        Return boChanged
    End Function

    ''' <summary>
    ''' The first live card of the requirement in this document; with boCrea a missing one is created.
    ''' </summary>
    Private Function priGetScheda(rowReq As RequisitoRow, boCrea As Boolean) As docFTASSchedaRow
        For Each rowScheda As docFTASSchedaRow In rowReq.GetdocFTASSchedaRows()
            If rowScheda.RowState <> DataRowState.Deleted Then Return rowScheda
        Next
        If Not boCrea Then Return Nothing
        Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
        Dim rowNew As docFTASSchedaRow = ds.docFTASScheda.NewdocFTASSchedaRow
        rowNew.GUID = Guid.NewGuid
        rowNew.GUIDP_DOC = Me.Parameters.ObjectGUID
        rowNew.GUID_Requisito = rowReq.GUID
        rowNew.Applicabile = enApplicabile.NonEsaminato
        rowNew.Conforme = 0
        ds.docFTASScheda.AdddocFTASSchedaRow(rowNew)
        Return rowNew
    End Function

#End Region

#Region " Schede e valutazioni "

    ''' <summary>
    ''' Adds an assessment to the selected applicable card, numbered after the ones it has.
    ''' </summary>
    Private Function priNuovaVR() As docFTASSchedaVRRow
        If Me.SelectedCard Is Nothing OrElse Me.SelectedCard.IsApplicabileNull OrElse Me.SelectedCard.Applicabile <> enApplicabile.SI Then Return Nothing
        Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
        Dim rowVR As docFTASSchedaVRRow = ds.docFTASSchedaVR.NewdocFTASSchedaVRRow
        rowVR.GUID = Guid.NewGuid
        rowVR.GUIDP_SchedaAS = Me.SelectedCard.GUID
        rowVR.CI = String.Concat(sVRQLocale, (Me.SelectedCard.GetdocFTASSchedaVRRows.Length + 1).ToString("000"))
        ds.docFTASSchedaVR.AdddocFTASSchedaVRRow(rowVR)
        Return rowVR
    End Function

    ''' <summary>
    ''' Deletes one assessment with its signs, hazards, requirements and attached pictures.
    ''' </summary>
    Private Function priDeleteVR(rowVR As docFTASSchedaVRRow) As Boolean
        If rowVR Is Nothing OrElse rowVR.RowState = DataRowState.Deleted OrElse rowVR.RowState = DataRowState.Detached Then Return True
        Try
            Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
            For Each r As relVRCartelloRow In rowVR.GetrelVRCartelloRows
                r.Delete()
            Next
            For Each r As relVRPericoloRow In rowVR.GetrelVRPericoloRows
                r.Delete()
            Next
            For Each r As relVRRequisitoRow In rowVR.GetrelVRRequisitoRows
                r.Delete()
            Next
            For Each r As relRTFAllegatoRow In ds.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", rowVR.GUID))
                Dim rowBlob As fraBLOBRow = r.fraBLOBRow
                r.Delete()
                ' A picture is removed with its last link.
                If rowBlob IsNot Nothing AndAlso rowBlob.GetrelRTFAllegatoRows.Length = 0 Then rowBlob.Delete()
            Next
            If rowVR Is Me.SelectedRow Then Me.SelectedRow = Nothing
            rowVR.Delete()
            Return True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes every assessment of the card.
    ''' </summary>
    Private Function priDeleteVR(rowScheda As docFTASSchedaRow) As Boolean
        If rowScheda Is Nothing Then Return True
        Dim boOK As Boolean = True
        For Each rowVR As docFTASSchedaVRRow In rowScheda.GetdocFTASSchedaVRRows
            boOK = priDeleteVR(rowVR) AndAlso boOK
        Next
        Return boOK
    End Function

    ''' <summary>
    ''' Deletes the card with its assessments; the requirement goes back to not examined.
    ''' </summary>
    Private Function priDeleteScheda(rowScheda As docFTASSchedaRow) As Boolean
        If rowScheda Is Nothing Then Return True
        If Not priDeleteVR(rowScheda) Then Return False
        Try
            Dim boSelected As Boolean = rowScheda Is Me.SelectedCard
            rowScheda.Delete()
            If boSelected Then Me.SelectedCard = Nothing
            Return True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks for a new code for the selected assessment; an empty answer leaves it unchanged.
    ''' </summary>
    Private Sub priRenameVR()
        If Me.SelectedRow Is Nothing OrElse Not Me.EnableControls Then Exit Sub
        Dim sOld As String = If(Me.SelectedRow.IsCINull, String.Empty, Me.SelectedRow.CI)
        Dim sNew As String = InputBox(BaseApp.GetString("Nuovo codice della valutazione:"), BaseApp.GetString("Rinomina valutazione"), sOld).Trim
        If Not String.IsNullOrEmpty(sNew) AndAlso sNew <> sOld Then
            Me.SelectedRow.CI = sNew
            priRefreshVRList(Me.SelectedCard)
        End If
    End Sub

    ''' <summary>
    ''' Renumbers the assessments of the selected card in their order: prefix and 001, 002, ...
    ''' </summary>
    Private Sub priRenameAllVR()
        If Me.SelectedCard Is Nothing OrElse Not Me.EnableControls Then Exit Sub
        Dim iCount As Integer = 0
        For Each rowVR As docFTASSchedaVRRow In Me.SelectedCard.GetdocFTASSchedaVRRows
            If rowVR.RowState <> DataRowState.Deleted Then
                iCount += 1
                Dim sCI As String = String.Concat(sVRQLocale, iCount.ToString("000"))
                If rowVR.IsCINull OrElse rowVR.CI <> sCI Then rowVR.CI = sCI
            End If
        Next
        priRefreshVRList(Me.SelectedCard)
    End Sub

    ''' <summary>
    ''' Writes an edited grid cell back to the selected assessment. Only the free-text fields are edited
    ''' in the grid; the others go through the properties window.
    ''' </summary>
    Private Sub priEditVR(iCampo As enASFieldTypes)
        If Me.SelectedRow Is Nothing OrElse CInt(iCampo) < 0 OrElse CInt(iCampo) >= grdVR.Rows.Count Then Exit Sub
        Dim oValue As Object = grdVR.Rows(CInt(iCampo)).Cells(0).Value
        Dim sValue As String = If(oValue Is Nothing OrElse oValue Is DBNull.Value, String.Empty, oValue.ToString)
        ' An RTF value with no text and no picture counts as empty.
        If Not String.IsNullOrEmpty(sValue) AndAlso sValue.StartsWith("{\rtf") AndAlso Not sValue.Contains("\pict") Then
            Using rtf As New RichTextBox
                Try
                    rtf.Rtf = sValue
                    If String.IsNullOrEmpty(rtf.Text.Trim) Then sValue = String.Empty
                Catch ex As ArgumentException
                End Try
            End Using
        End If
        Dim col As DataColumn = Nothing
        Dim tab As docFTASSchedaVRDataTable = DirectCast(Me.SelectedRow.Table, docFTASSchedaVRDataTable)
        Select Case iCampo
            Case enASFieldTypes.Indicazioni
                col = tab.IndicazioniManualeColumn
            Case enASFieldTypes.Localizzazione
                col = tab.LocalizzazionePericoloColumn
            Case enASFieldTypes.Provvedimenti
                col = tab.ProvvedimentiColumn
            Case enASFieldTypes.RischioResiduo
                col = tab.RischioResiduoColumn
            Case enASFieldTypes.Note
                col = tab.NoteColumn
        End Select
        If col Is Nothing Then Exit Sub
        Dim sOld As String = If(Me.SelectedRow.IsNull(col), String.Empty, CStr(Me.SelectedRow(col)))
        If sOld = sValue Then Exit Sub
        If String.IsNullOrEmpty(sValue) Then
            Me.SelectedRow(col) = DBNull.Value
        Else
            Me.SelectedRow(col) = sValue
        End If
    End Sub

#End Region

#Region " Griglia e layout "

    ''' <summary>
    ''' Title of each assessment field, by its value in enASFieldTypes.
    ''' </summary>
    Private Shared Function priTitoloCampo(iCampo As Integer) As String
        Select Case iCampo
            Case enASFieldTypes.CondizioneOperativa : Return "Condizioni operative"
            Case enASFieldTypes.Pericoli : Return "Pericoli"
            Case enASFieldTypes.Localizzazione : Return "Localizzazione del pericolo"
            Case enASFieldTypes.StimaRischio1 : Return "Stima del rischio iniziale"
            Case enASFieldTypes.Provvedimenti : Return "Provvedimenti"
            Case enASFieldTypes.Indicazioni : Return "Indicazioni per il manuale"
            Case enASFieldTypes.Segnaletica : Return "Segnaletica"
            Case enASFieldTypes.StimaRischio2 : Return "Stima del rischio finale"
            Case enASFieldTypes.RischioResiduo : Return "Rischio residuo"
            Case enASFieldTypes.Note : Return "Note"
            Case enASFieldTypes.Requisiti : Return "Requisiti"
            Case Else : Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Builds the grid as title/value row pairs: the value row of each field sits at the field's value in
    ''' enASFieldTypes (odd numbers) and its title just above it, as priRefreshVRDetails, grdVR_eCellEndEdit and
    ''' grdVR_eSpecialEditingVR expect. The free-text fields are edited in the cell, the others open the
    ''' properties window.
    ''' </summary>
    Private Sub priDefaultGrid()
        Dim lisCampi As New List(Of Integer)
        For Each iValue As Integer In [Enum].GetValues(GetType(enASFieldTypes))
            If iValue > 0 AndAlso iValue Mod 2 = 1 AndAlso Not lisCampi.Contains(iValue) AndAlso Not String.IsNullOrEmpty(priTitoloCampo(iValue)) Then lisCampi.Add(iValue)
        Next
        lisCampi.Sort()
        Dim lisInCella As Integer() = {enASFieldTypes.Localizzazione, enASFieldTypes.Provvedimenti, enASFieldTypes.Indicazioni, enASFieldTypes.RischioResiduo, enASFieldTypes.Note}

        grdVR.SuspendLayout()
        Try
            grdVR.Rows.Clear()
            If grdVR.Columns.Count = 0 Then
                Dim col As New DataGridViewGeneralCellColumn
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                grdVR.Columns.Add(col)
            End If
            grdVR.AllowUserToAddRows = False
            grdVR.ColumnHeadersVisible = False
            grdVR.RowHeadersVisible = False
            Dim iLast As Integer = If(lisCampi.Count = 0, -1, lisCampi(lisCampi.Count - 1))
            If iLast >= 0 Then grdVR.Rows.Add(iLast + 1)
            For iRow As Integer = 0 To iLast
                Dim cell As DataGridViewGeneralCell = DirectCast(grdVR.Rows(iRow).Cells(0), DataGridViewGeneralCell)
                Dim iCampo As Integer = If(iRow Mod 2 = 0, iRow + 1, iRow)
                Dim sTitolo As String = BaseApp.GetString(priTitoloCampo(iCampo))
                If Not lisCampi.Contains(iCampo) Then
                    grdVR.Rows(iRow).Visible = False
                ElseIf iRow Mod 2 = 0 Then
                    ' Title row: read only, bold, fixed height.
                    cell.Tipo = String.Empty
                    cell.Value = sTitolo
                    cell.Style.Font = New Font(grdVR.Font, FontStyle.Bold)
                    grdVR.Rows(iRow).Resizable = DataGridViewTriState.False
                Else
                    cell.Formato = DataGridViewGeneralCell.FORMATO_RTF
                    cell.Tipo = If(Array.IndexOf(lisInCella, iCampo) >= 0, DataGridViewGeneralCell.TIPO_EDI, "VRQ")
                    cell.Stato = "RW*"
                    cell.AccessibleName = sTitolo
                    cell.Value = String.Empty
                    grdVR.Rows(iRow).Resizable = DataGridViewTriState.True
                End If
            Next
        Finally
            grdVR.ResumeLayout()
        End Try
        ' The window lays out its grid after it has selected its first requirement: the rows show that assessment.
        priRefreshVRDetails()
    End Sub

    ''' <summary>
    ''' Applies the layout stored in My.Settings.ASLayout: 0 (default) tree beside the card with the
    ''' requirement above the assessment, 1 tree above with requirement and assessment side by side,
    ''' 2 three columns (tree, requirement, assessment). Menu and toolbar items show the current one.
    ''' </summary>
    Private Sub priApplicaLayout()
        Dim iLayout As Integer = My.Settings.ASLayout
        Me.SuspendLayout()
        Try
            Select Case iLayout
                Case 1
                    panMain.Orientation = Orientation.Horizontal
                    panScheda.Orientation = Orientation.Vertical
                Case 2
                    panMain.Orientation = Orientation.Vertical
                    panScheda.Orientation = Orientation.Vertical
                Case Else
                    panMain.Orientation = Orientation.Vertical
                    panScheda.Orientation = Orientation.Horizontal
            End Select
            For Each mnu As ToolStripMenuItem In New ToolStripMenuItem() {mnuLayoutVertical, mnuLayoutHorizontal, mnuLayoutThree, mnuLayoutVerticalDrop, mnuLayoutHorizontalDrop, mnuLayoutThreeDrop}
                If mnu IsNot Nothing Then mnu.Checked = (mnu.Tag IsNot Nothing AndAlso CStr(mnu.Tag) = CStr(iLayout))
            Next
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

#End Region

#Region " Editor: immagini e modelli "

    ''' <summary>
    ''' Picture provider of the rich text editors: a picture heavier than the configured limit
    ''' (iPictureMaxSizeByte, as PNG) is scaled down in area to fit it; Nothing refuses the picture.
    ''' </summary>
    Protected Function proResizePicture(ByVal imaSource As Image, ByVal sNomeFile As String) As Image
        If imaSource Is Nothing Then Return Nothing
        Try
            If Me.iPictureMaxSizeByte <= 0 OrElse Me.iPictureMaxSizeByte = Integer.MaxValue Then Return imaSource
            Dim iSize As Integer = Me.cBlob.ConvertToByte(imaSource, Imaging.ImageFormat.Png).Length
            If iSize <= Me.iPictureMaxSizeByte Then Return imaSource
            Dim iArea As Integer = CInt(CDbl(imaSource.Width) * imaSource.Height * Me.iPictureMaxSizeByte / iSize)
            Return Me.cBlob.ResizeFixedArea(imaSource, Math.Max(iArea, 1), Color.White)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' With boAllega the picture (chosen from a file when imaSource is Nothing) is resized as above and attached
    ''' to the selected assessment: a new picture BLOB with its preview and file info, linked by relRTFAllegato
    ''' after the assessment's other pictures. Returns the attached picture, or Nothing.
    ''' </summary>
    Protected Function proResizePicture(ByVal imaSource As Image, ByVal sNomeFile As String, ByVal boAllega As Boolean) As Image
        Try
            If imaSource Is Nothing Then
                Using dia As New OpenFileDialog
                    dia.Filter = BaseApp.GetString("Immagini") & "|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff|*.*|*.*"
                    If dia.ShowDialog(Me) <> DialogResult.OK OrElse String.IsNullOrEmpty(dia.FileName) Then Return Nothing
                    sNomeFile = dia.FileName
                End Using
                imaSource = Image.FromFile(sNomeFile)
            End If
            Dim imaResult As Image = proResizePicture(imaSource, sNomeFile)
            If imaResult Is Nothing OrElse Not boAllega OrElse Me.SelectedRow Is Nothing Then Return imaResult

            Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
            Dim rowBLOB As fraBLOBRow = ds.fraBLOB.NewfraBLOBRow
            rowBLOB.GUID = Guid.NewGuid
            rowBLOB.SYS = False
            rowBLOB.Tipo = "PIC"
            rowBLOB.Oggetto = Me.cBlob.ConvertToByte(imaResult, Imaging.ImageFormat.Jpeg)
            rowBLOB.CI = Me.cBlob.LastCRC32
            rowBLOB.Anteprima = Me.cBlob.ConvertToByte(Me.cBlob.ResizeFixedSize(imaResult, 128, 128, Color.White), Imaging.ImageFormat.Jpeg)
            If Not String.IsNullOrEmpty(sNomeFile) AndAlso IO.File.Exists(sNomeFile) Then
                Me.cBlob.FileStats.SetFileInfo(sNomeFile)
                rowBLOB.Note = Me.cBlob.FileStats.WriteString
            End If
            ds.fraBLOB.AddfraBLOBRow(rowBLOB)

            Dim iOrdine As Integer = 0
            For Each r As relRTFAllegatoRow In ds.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", Me.SelectedRow.GUID))
                If Not r.IsOrdineNull AndAlso r.Ordine >= iOrdine Then iOrdine = r.Ordine + 1
            Next
            Dim rowRel As relRTFAllegatoRow = ds.relRTFAllegato.NewrelRTFAllegatoRow
            rowRel.GUID_fraBLOB = rowBLOB.GUID
            rowRel.GUIDP_RTFField = Me.SelectedRow.GUID
            rowRel.Ordine = iOrdine
            ds.relRTFAllegato.AddrelRTFAllegatoRow(rowRel)
            Return imaResult
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Text-model provider of the rich text editors: picks a model for the card notes or for the current
    ''' assessment field, in RTF or plain text (boRTF). Empty when dismissed.
    ''' </summary>
    Protected Function proInsertModel(ByRef boRTF As Boolean) As String
        Dim sModel As String = String.Empty
        Try
            'ATTENZIONE --> forzare il nome del controllo con lo stesso usato per la netpaste e nei modelli
            Dim sName As String
            Dim sPrefix As String
            If Me.rtfEditorNote.ContainsFocus Then
                sName = "CEM41C.docFTASScheda.{0}.Mod"
                sPrefix = "NOTE"
            Else
                sName = "CEM41C.docFTASSchedaVR.{0}.Mod"
                sPrefix = "*"
                If grdVR.CurrentRow IsNot Nothing Then
                    Dim iCampo As Integer = grdVR.CurrentRow.Index Or 1
                    Dim sTitolo As String = priTitoloCampo(iCampo)
                    If Not String.IsNullOrEmpty(sTitolo) Then sPrefix = sTitolo.Replace(" ", String.Empty).Replace("'"c, String.Empty).ToUpperInvariant
                End If
            End If
            Using frmPicker As New frmToolModelli()
                frmPicker.Filter = String.Format(sName, sPrefix)
                If frmPicker.ShowDialog() = DialogResult.OK Then
                    sModel = If(boRTF, frmPicker.SelectedRTF, frmPicker.SelectedTXT)
                End If
            End Using
        Catch ex As Exception
            sModel = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return sModel
    End Function

#End Region

End Class
