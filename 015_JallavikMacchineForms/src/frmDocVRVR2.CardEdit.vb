' Creates, edits and renumbers the risk analyses (AR) attached to the cards (Scheda) of a
' document, edits their RTF fields, links signs (Cartello) and requirements to those fields, adds
' pictures, and applies one applicability value to many hazard nodes at once. Every method works
' in memory on the typed cemfuDataSet returned by ConsumerDataSource. Methods that change a
' field's links or pictures act only when the field's Stato starts with "RW", and they raise event
' 15305 otherwise. Invalid input is reported through EventMan events, exceptions are logged, and
' each method signals failure with a False or Nothing result rather than throwing. Field value and
' state edits also update the matching column of the grdAR schema, so the grid and the dataset
' stay in step.
#Region " Imports "


Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Printing

Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Reports

#End Region

Partial Public Class frmDocVRVR2
    Inherits frmDocVR

#Region " Private variables "

#End Region

#Region " Bar Management "

#Region " Nuova AR "

    ''' <summary>
    ''' Builds a new AR for rowScheda by copying the field layout of an existing AR that belongs to
    ''' an SC2 card with the same Applicabile value. It returns the new row, or Nothing when no
    ''' template fields are found, when rowScheda is Nothing (event 15121 is raised), or when an
    ''' exception is logged.
    ''' </summary>
    Private Function priNewSchedaAR(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow) As cemfuDataSet.docFTVRSchedaARRow
        Dim rowAR As cemfuDataSet.docFTVRSchedaARRow = Nothing
        Try
            If rowScheda IsNot Nothing Then
                Dim ds As cemfuDataSet = Me.ConsumerDataSource
                'verifico se posso aggiungere una AR
                Dim sFilterSelect As String = If(rowScheda.IsApplicabileNull, " Tipo = 'SC2' AND Applicabile IS NULL ", String.Format(" Tipo = 'SC2' AND Applicabile = {0} ", rowScheda.Applicabile))
                ' Applicabile is written into the filter as a number (or IS NULL when missing),
                ' so only SC2 cards with exactly this applicability can serve as templates.
                Dim arrRowSchede As cemfuDataSet.docFTVRSchedaRow() = ds.docFTVRScheda.Select(sFilterSelect)
                ' Holds the template fields to copy. It stays Nothing unless a candidate AR with
                ' at least one field is found, and in that case no AR is created.
                Dim arrRowSchedaAR As cemfuDataSet.docFTVRSchedaARCampoRow() = Nothing
                Dim guidScheda As Guid = Guid.Empty
                If arrRowSchede IsNot Nothing AndAlso arrRowSchede.Length > 0 Then
                    'Intanto creo il filtro per cercare gli eventuali altri AR che possono copiare
                    Dim builder As Text.StringBuilder = Nothing
                    Dim arrRowAR As cemfuDataSet.docFTVRSchedaARRow() = Nothing
                    'recupero il collegamento sul pericolo
                    Dim arrRows As cemfuDataSet.relVRSchedaPericoloRow() = rowScheda.GetrelVRSchedaPericoloRows
                    ' Only the card's first hazard link is considered. The master GUID of that
                    ' hazard, or Guid.Empty, decides which candidate card is preferred.
                    Dim rowPer As cemfuDataSet.norPericoloRow = If(arrRows Is Nothing OrElse arrRows.Length = 0, Nothing, arrRows(0).norPericoloRow)
                    Dim guidPerMas As Guid = If(rowPer IsNot Nothing AndAlso Not rowPer.IsGUIDP_norPericoloMasterNull, rowPer.GUIDP_norPericoloMaster, Guid.Empty)

                    ' Collects an OR filter over all candidate cards; for example, candidates A
                    ' and B give " GUIDP_VRScheda = 'A'  OR GUIDP_VRScheda = 'B' ". A candidate
                    ' linked to the master hazard replaces the whole filter with itself alone, and
                    ' the loop then stops, so only that card's ARs are searched.
                    For Each rowSchedaTemp As cemfuDataSet.docFTVRSchedaRow In arrRowSchede
                        Dim boStop = False
                        If guidPerMas <> Guid.Empty Then
                            For Each relTemp In rowSchedaTemp.GetrelVRSchedaPericoloRows
                                If relTemp.GUID_norPericolo = guidPerMas Then
                                    ' Starting a new builder here throws away the candidates
                                    ' gathered so far.
                                    builder = New Text.StringBuilder(" GUIDP_VRScheda = '")
                                    builder.Append(rowSchedaTemp.GUID.ToString)
                                    builder.Append("' ")
                                    boStop = True
                                End If
                            Next
                        End If
                        If boStop Then Exit For
                        If builder Is Nothing Then
                            builder = New Text.StringBuilder(" GUIDP_VRScheda = '")
                            builder.Append(rowSchedaTemp.GUID.ToString)
                            builder.Append("' ")
                        Else
                            builder.AppendFormat(" OR GUIDP_VRScheda = '{0}' ", rowSchedaTemp.GUID.ToString)
                        End If
                    Next
                    If builder IsNot Nothing Then
                        ' Returns the AR rows of every card named in the filter, in table order
                        ' because the sort is empty.
                        arrRowAR = ds.docFTVRSchedaAR.Select(builder.ToString, String.Empty)
                    End If

                    ' The fallback loader is used only in BACKGROUND sync mode, and only when the
                    ' dataset holds no candidate AR.
                    If (Me.SyncMode = "BACKGROUND") Then
                        'Se non esiste alcuna nuova scheda lo faccio io
                        If arrRowAR Is Nothing OrElse arrRowAR.Length = 0 Then arrRowAR = priLoadRequisitoSchedeAR(arrRowSchede)
                    End If

                    If arrRowAR IsNot Nothing AndAlso arrRowAR.Length > 0 Then
                        ' The first candidate AR that has any fields supplies the template. All
                        ' ARs are expected to have the same field count, so one template is
                        ' enough.
                        For Each relTemp In arrRowAR
                            guidScheda = relTemp.GUIDP_VRScheda
                            'Non mi interessa tanto ho copiato soltanto una schedaAR per analisi e bisogna ricopiare aaltrettante AR
                            arrRowSchedaAR = Nothing
                            Dim arrRowCampo As cemfuDataSet.docFTVRSchedaARCampoRow() = relTemp.GetdocFTVRSchedaARCampoRows
                            If arrRowCampo IsNot Nothing AndAlso arrRowCampo.Length > 0 Then
                                arrRowSchedaAR = arrRowCampo
                                Exit For 'dico stop perchè tutte le schedaAR di tutte le VR devono avere lo stesso numero (fatto in sincronizzazione)
                            End If
                        Next
                    End If
                End If
                ' From here on, rows are added to the dataset. An exception after this point
                ' leaves the rows already added in place, even though the result is Nothing.
                If arrRowSchedaAR IsNot Nothing AndAlso arrRowSchedaAR.Length > 0 Then
                    Dim guidAR As Guid = Guid.NewGuid
                    Dim intOrdine = 1

                    rowAR = ds.docFTVRSchedaAR.NewdocFTVRSchedaARRow
                    rowAR.GUID = guidAR
                    rowAR.GUIDP_VRScheda = rowScheda.GUID
                    rowAR.CI = cCount.GetAR(Nothing, rowScheda)

                    'The last two digits represents the number of "VR" 
                    rowAR.Revisione = If(rowScheda.IsApplicabileNull, "00", String.Format("{0:X2}", rowScheda.Applicabile))

                    ' Revisione was just set to Applicabile as two hex digits; for example, 10
                    ' gives "0A" and 255 gives "FF". The AR row is added only after its keys are
                    ' set, because the field rows below point to guidAR.
                    ds.docFTVRSchedaAR.AdddocFTVRSchedaARRow(rowAR)

                    ' Each template field gets a fresh GUID and is linked to the new AR. Null
                    ' Tipo, Formato and Stato fall back to EDI, RTF and RWR, so a copied field
                    ' with no state starts in a writable "RW" state. A null Ordine takes the
                    ' running position; for example, the third field copied with a null Ordine
                    ' gets 3.
                    For Each relTemp In arrRowSchedaAR
                        Dim rowArCampo As cemfuDataSet.docFTVRSchedaARCampoRow = ds.docFTVRSchedaARCampo.NewdocFTVRSchedaARCampoRow
                        Dim guidArCampo As Guid = Guid.NewGuid

                        rowArCampo.GUID = guidArCampo
                        rowArCampo.GUIDP_AR = guidAR
                        rowArCampo.Tipo = If(relTemp.IsTipoNull, "EDI", relTemp.Tipo)
                        rowArCampo.Formato = If(relTemp.IsFormatoNull, "RTF", relTemp.Formato)
                        rowArCampo.Stato = If(relTemp.IsStatoNull, "RWR", relTemp.Stato)
                        rowArCampo.Ordine = If(relTemp.IsOrdineNull, intOrdine, relTemp.Ordine)
                        If Not relTemp.IsTitoloNull Then rowArCampo.Titolo = relTemp.Titolo Else rowArCampo.SetTitoloNull()
                        If Not relTemp.IsDSNull Then rowArCampo.DS = relTemp.DS Else rowArCampo.SetDSNull()
                        If Not relTemp.IsValoreNull Then rowArCampo.Valore = relTemp.Valore Else rowArCampo.SetValoreNull()
                        If Not relTemp.IsNoteNull Then rowArCampo.Note = relTemp.Note Else rowArCampo.SetNoteNull()
                        ' The field row is added before its norm links, which reference
                        ' guidArCampo.
                        ds.docFTVRSchedaARCampo.AdddocFTVRSchedaARCampoRow(rowArCampo)
                        ' The model field's norm links follow the field, as in the VR1 window.
                        For Each rowRel As cemfuDataSet.relARCampoNormaRow In relTemp.GetrelARCampoNormaRows
                            ' Links whose norm row cannot be found are not copied.
                            If rowRel.NormaRow IsNot Nothing Then
                                Dim rowNew As cemfuDataSet.relARCampoNormaRow = ds.relARCampoNorma.NewrelARCampoNormaRow
                                rowNew.GUIDP_ARCampo = guidArCampo
                                rowNew.GUID_Norma = rowRel.GUID_Norma
                                If Not rowRel.IsOrdineNull Then rowNew.Ordine = rowRel.Ordine
                                ds.relARCampoNorma.AddrelARCampoNormaRow(rowNew)
                            End If
                        Next

                        ' The counter advances for every copied field, including those that keep
                        ' their own Ordine, so it always equals the field's position in the
                        ' template.
                        intOrdine += 1
                    Next
                End If
            Else
                BaseApp.Current.EventMan.Generate(15121)
            End If

        Catch ex As Exception
            rowAR = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return rowAR
    End Function

    ''' <summary>
    ''' Convenience overload that calls the full version with boDefault set to False.
    ''' </summary>
    Private Function priEditScheda(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow, ByVal sCampo As String, ByVal objValore As Object) As Boolean
        Return priEditScheda(rowScheda, sCampo, objValore, False)
    End Function

    ''' <summary>
    ''' Sets one of four card columns, chosen by sCampo, on rowScheda or, when rowScheda is Nothing,
    ''' on the selected card. A Nothing value clears the column, except Conforme, which becomes 0.
    ''' An unrecognised sCampo changes nothing but still returns True.
    ''' </summary>
    Private Function priEditScheda(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow, ByVal sCampo As String, ByVal objValore As Object, ByVal boDefault As Boolean) As Boolean
        Dim boResult As Boolean
        Try
            If rowScheda Is Nothing Then rowScheda = Me.SelectedCard
            If rowScheda IsNot Nothing Then
                ' si poteva evitare se ogni editcard avesse una funzione e quindi si capiva dalla griglia qualefunzione avere attivata
                If sCampo = "Firma" Then
                    If objValore Is Nothing Then
                        rowScheda.SetFirmaNull()
                    Else
                        rowScheda.Firma = objValore.ToString
                    End If
                ElseIf sCampo = "Mansione" Then
                    If objValore Is Nothing Then
                        rowScheda.SetMansioneNull()
                    Else
                        rowScheda.Mansione = objValore.ToString
                    End If
                ElseIf sCampo = "dtScheda" Then
                    If objValore Is Nothing Then
                        rowScheda.SetdtSchedaNull()
                    Else
                        ' CDate and CByte throw on values they cannot convert (for example, 300
                        ' for Conforme overflows a Byte). The exception is caught and logged, and
                        ' the method returns False.
                        rowScheda.dtScheda = CDate(objValore)
                    End If
                ElseIf sCampo = "Conforme" Then
                    If objValore Is Nothing Then
                        rowScheda.Conforme = 0
                    Else
                        rowScheda.Conforme = CByte(objValore)
                    End If
                End If
                boResult = True

            Else
                BaseApp.Current.EventMan.Generate(15121)
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Rinumera i codici (CI) delle AR indicate
    ''' </summary>
    Private Function priRenSchedaAR(ByVal rowsAR As cemfuDataSet.docFTVRSchedaARRow()) As Boolean
        ' Renumbers the given ARs in array order with a pattern chosen by document language and
        ' sTipo. It returns False and raises event 15221 for a Nothing or empty array.
        Dim boResult As Boolean
        Try
            If rowsAR IsNot Nothing AndAlso rowsAR.Length > 0 Then
                ' For "EN" documents the prefix is HZA for VR2/VX2, ECR for CR2 and RQA otherwise.
                ' For any other language it is CR for CR2 and AR otherwise; every pattern pads the
                ' number to three digits.
                Dim sDefaultCI = "AR-{0:000}"
                If LocalizzazioneDocumento.ToUpperInvariant = "EN" Then
                    Select Case sTipo
                        Case "VR2", "VX2"
                            sDefaultCI = "HZA-{0:000}"
                        Case "CR2"
                            sDefaultCI = "ECR-{0:000}"
                        Case Else
                            sDefaultCI = "RQA-{0:000}"
                    End Select
                Else
                    Select Case sTipo

                        Case "VR2", "VX2"
                            '02-imp_Analisi_Rischio old def
                            sDefaultCI = "AR-{0:000}"

                        Case "CR2"
                            '02-imp_Analisi_Rischio old def_ok
                            sDefaultCI = "CR-{0:000}"

                        Case Else
                            sDefaultCI = "AR-{0:000}"

                    End Select
                End If
                ' Only rows that are not deleted advance the counter. For example, rows [live,
                ' deleted, live] become AR-001 and AR-002, and the deleted row keeps its code.
                Dim i As Integer = 0
                For Each rowAR As cemfuDataSet.docFTVRSchedaARRow In rowsAR
                    If rowAR.RowState <> DataRowState.Deleted Then
                        i += 1
                        Dim sCIOld = If(rowAR.IsCINull, String.Empty, rowAR.CI)
                        Dim sCINew = String.Format(sDefaultCI, i)
                        If sCINew.Length > 10 Then sCINew = sCINew.Substring(0, 10) 'La grandezza della collocazione è 10
                        ' CI is written only when the computed code differs from the stored one; a
                        ' null CI compares as an empty string.
                        If sCIOld <> sCINew Then rowAR.CI = sCINew
                    End If
                Next
                boResult = True
            Else
                BaseApp.Current.EventMan.Generate(15221)
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Lets the user type a new code for a single AR in an input box limited to 10 characters and
    ''' prefilled with the current code. Empty or unchanged input leaves the row untouched but still
    ''' returns True. A Nothing or deleted row raises event 15221.
    ''' </summary>
    Private Function priRenSchedaAR(ByVal rowAR As cemfuDataSet.docFTVRSchedaARRow) As Boolean
        Dim boResult As Boolean
        Try
            If rowAR IsNot Nothing AndAlso rowAR.RowState <> DataRowState.Deleted Then
                Dim intCILen = 10
                Dim sCIOld = If(rowAR.IsCINull, String.Empty, rowAR.CI)
                Dim sCINew = frmGenericInputBox.ShowModal(BaseApp.GetString("Rinomina analisi del rischio (AR)"), BaseApp.GetStringFormat("Inserisci il nuovo codice per l'analisi del rischio (AR) '{0}':", sCIOld), BaseApp.GetString("Rinomina analisi del rischio (AR)"), sCIOld, intCILen).Trim
                If Not String.IsNullOrEmpty(sCINew) AndAlso sCINew <> sCIOld Then
                    ' The input box already limits input to intCILen, and this cut applies the
                    ' same limit to the stored value.
                    If sCINew.Length > intCILen Then sCINew = sCINew.Substring(0, intCILen) 'La grandezza della collocazione è 10
                    rowAR.CI = sCINew
                End If
                boResult = True
            Else
                BaseApp.Current.EventMan.Generate(15221)
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

#End Region

#Region " AR - RTF"

    ''' <summary>
    ''' Finds the AR field by GUID and compares the old and new values as strings, so that a null
    ''' Valore and a Nothing or empty input count as equal and nothing is written. An empty value is
    ''' stored as null. The matching grid schema column, when present, receives the same value. An
    ''' unknown GUID returns False without raising an event.
    ''' </summary>
    Private Function priEditCampo(ByVal gGUID As Guid, ByVal objValore As Object) As Boolean
        Dim boResult As Boolean
        Try
            Dim rowARCampo = DirectCast(Me.ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(gGUID)
            If rowARCampo IsNot Nothing Then
                Dim sValoreCurrent = If(rowARCampo.IsValoreNull, String.Empty, rowARCampo.Valore.ToString)
                Dim sValoreNew = If(objValore Is Nothing, String.Empty, objValore.ToString)
                If sValoreCurrent <> sValoreNew Then
                    Dim colCampo As grdCampiRtfDataGridView.clCampo = grdAR.Schema(rowARCampo.GUID)
                    If String.IsNullOrEmpty(sValoreNew) Then
                        rowARCampo.SetValoreNull()
                        If colCampo IsNot Nothing Then colCampo.Valore = Nothing
                    Else
                        rowARCampo.Valore = sValoreNew
                        If colCampo IsNot Nothing Then colCampo.Valore = sValoreNew
                    End If
                End If
                boResult = True
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Same scheme as priEditCampo, applied to the field's Stato. An empty state clears the row to
    ''' null, while the grid schema column gets String.Empty instead of Nothing.
    ''' </summary>
    Private Function priEditCampoStato(ByVal gGUID As Guid, ByVal sCurrentStato As String) As Boolean
        Dim boResult As Boolean
        Try
            Dim rowARCampo = DirectCast(Me.ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(gGUID)
            If rowARCampo IsNot Nothing Then
                Dim sStatoCurrent = If(rowARCampo.IsStatoNull, String.Empty, rowARCampo.Stato.ToString)
                If sStatoCurrent <> sCurrentStato Then
                    Dim colCampo As grdCampiRtfDataGridView.clCampo = grdAR.Schema(rowARCampo.GUID)
                    If String.IsNullOrEmpty(sCurrentStato) Then
                        rowARCampo.SetStatoNull()
                        If colCampo IsNot Nothing Then colCampo.Stato = String.Empty
                    Else
                        rowARCampo.Stato = sCurrentStato
                        If colCampo IsNot Nothing Then colCampo.Stato = sCurrentStato
                    End If
                End If
                boResult = True
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Links a sign to an AR field when boSelect is True, and unlinks it otherwise; this works only
    ''' while the field's state starts with "RW". A sign whose Stato is not SHA (a null Stato counts
    ''' as CRE) is not linked directly: the factory generates a shadow copy from it, and the shadow
    ''' is linked. A SHA sign is linked as it is.
    ''' </summary>
    Private Function priSelectAndUnSelectCartello(ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, ByVal rowCartello As cemfuDataSet.norCartelloRow, ByVal boSelect As Boolean) As Boolean
        Dim boResult As Boolean
        Try
            If rowARCampo IsNot Nothing AndAlso rowCartello IsNot Nothing Then
                Dim sStato = If(rowARCampo.IsStatoNull, String.Empty, rowARCampo.Stato)
                If sStato.StartsWith("RW") Then
                    '01-IMP_DOC_VR_codice_CP
                    Dim ds As cemfuDataSet = Me.ConsumerDataSource
                    Dim sStatoNewDef = If(rowCartello.IsStatoNull, "CRE", rowCartello.Stato)
                    Dim dt As cemfuDataSet.relARCampoCartelloDataTable = ds.relARCampoCartello
                    ' This lookup by the (field, sign) key is the only one used when unselecting,
                    ' so unselecting finds only a direct link to rowCartello itself.
                    Dim rowRelSearch As cemfuDataSet.relARCampoCartelloRow = dt.FindByGUIDP_ARCampoGUID_norCartello(rowARCampo.GUID, rowCartello.GUID)
                    ' A master being selected is also already linked when the field holds one of its shadows.
                    If rowRelSearch Is Nothing AndAlso boSelect AndAlso sStatoNewDef <> "SHA" Then rowRelSearch = rowARCampo.GetrelARCampoCartelloRows().FirstOrDefault(Function(r) r.norCartelloRow IsNot Nothing AndAlso Not r.norCartelloRow.IsGUIDP_norCartelloMasterNull AndAlso r.norCartelloRow.GUIDP_norCartelloMaster = rowCartello.GUID)
                    ' New or restored links are ordered after every row in the whole table, and
                    ' deleted rows still in the table count too. For example, 4 rows give Ordine
                    ' 5.
                    Dim intOrdine As Integer = dt.Rows.Count + 1
                    If boSelect Then
                        If rowRelSearch Is Nothing Then
                            Dim rowCartelloTemp As cemfuDataSet.norCartelloRow = rowCartello
                            If sStatoNewDef <> "SHA" Then
                                rowCartelloTemp = DataObjectFactoryAssistant.Instance(factory).GenerateShadowFromMaster(ds, rowCartello)
                            End If
                            ' If the factory returns no shadow, nothing is linked and the result
                            ' stays False.
                            If rowCartelloTemp IsNot Nothing Then
                                ' Looks for an earlier link to the same pair that is only marked
                                ' as deleted. FindBy does not return deleted rows, and
                                ' RejectChanges revives such a row instead of adding a second row
                                ' with the same key.
                                Dim arrRowCard() As cemfuDataSet.relARCampoCartelloRow = dt.Select(String.Format(" GUIDP_ARCampo = '{0}' AND GUID_norCartello = '{1}' ", rowARCampo.GUID.ToString, rowCartelloTemp.GUID.ToString), String.Empty, DataViewRowState.Deleted)
                                If arrRowCard IsNot Nothing AndAlso arrRowCard.Length > 0 Then
                                    rowRelSearch = arrRowCard(0)
                                    rowRelSearch.RejectChanges()
                                    ' Both branches end with the restored link ordered last, at
                                    ' intOrdine.
                                    If rowRelSearch.IsOrdineNull Then
                                        rowRelSearch.Ordine = intOrdine
                                    ElseIf rowRelSearch.Ordine <> intOrdine Then
                                        rowRelSearch.Ordine = intOrdine
                                    End If
                                Else
                                    rowRelSearch = dt.NewrelARCampoCartelloRow
                                    rowRelSearch.GUIDP_ARCampo = rowARCampo.GUID
                                    rowRelSearch.GUID_norCartello = rowCartelloTemp.GUID
                                    rowRelSearch.Ordine = dt.Rows.Count + 1
                                    dt.AddrelARCampoCartelloRow(rowRelSearch)
                                End If
                                boResult = True
                            End If
                        Else
                            boResult = True
                        End If
                    Else
                        If rowRelSearch IsNot Nothing Then
                            rowRelSearch.Delete()
                            ' Unlinking a SHA sign also asks the factory to remove it when nothing
                            ' references it any more.
                            If sStatoNewDef = "SHA" Then DataObjectFactoryAssistant.Instance(factory).RemoveNotReferencedRecord(ds, rowCartello)
                            boResult = True
                        Else
                            boResult = True
                        End If
                    End If
                Else
                    Dim sTitolo = If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo)
                    BaseApp.Current.EventMan.Generate(15305, sTitolo) 'QUESTA AR è GIA STATA VERIFICATA
                End If
            Else
                ' A Nothing field or sign raises the same event, with "<null>" in place of the
                ' title.
                BaseApp.Current.EventMan.Generate(15305, "<null>") 'QUESTA AR è GIA STATA VERIFICATA
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Links or unlinks a requirement to an AR field with the same rules as for signs, but without
    ''' shadow copies. The key lookup, the revival of deleted links and the ordering after all table
    ''' rows work identically.
    ''' </summary>
    Private Function priSelectAndUnSelectRequisito(ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, ByVal rowRequisito As cemfuDataSet.RequisitoRow, ByVal boSelect As Boolean) As Boolean
        Dim boResult As Boolean
        Try
            If rowARCampo IsNot Nothing AndAlso rowRequisito IsNot Nothing Then
                Dim sStato = If(rowARCampo.IsStatoNull, String.Empty, rowARCampo.Stato)
                If sStato.StartsWith("RW") Then
                    '01-IMP_DOC_VR_codice_CP
                    Dim ds As cemfuDataSet = Me.ConsumerDataSource
                    Dim dt As cemfuDataSet.relARCampoRequisitoDataTable = ds.relARCampoRequisito
                    Dim rowRelSearch As cemfuDataSet.relARCampoRequisitoRow = dt.FindByGUIDP_ARCampoGUID_Requisito(rowARCampo.GUID, rowRequisito.GUID)
                    Dim intOrdine As Integer = dt.Rows.Count + 1
                    If boSelect Then
                        If rowRelSearch Is Nothing Then
                            ' Revives a link to the same pair that is marked as deleted, so that
                            ' the table never holds two rows with this key.
                            Dim arrRowCard() As cemfuDataSet.relARCampoRequisitoRow = dt.Select(String.Format(" GUIDP_ARCampo = '{0}' AND GUID_Requisito = '{1}' ", rowARCampo.GUID.ToString, rowRequisito.GUID.ToString), String.Empty, DataViewRowState.Deleted)
                            If arrRowCard IsNot Nothing AndAlso arrRowCard.Length > 0 Then
                                rowRelSearch = arrRowCard(0)
                                rowRelSearch.RejectChanges()
                                If rowRelSearch.IsOrdineNull Then
                                    rowRelSearch.Ordine = intOrdine
                                ElseIf rowRelSearch.Ordine <> intOrdine Then
                                    rowRelSearch.Ordine = intOrdine
                                End If
                            Else
                                rowRelSearch = dt.NewrelARCampoRequisitoRow
                                rowRelSearch.GUIDP_ARCampo = rowARCampo.GUID
                                rowRelSearch.GUID_Requisito = rowRequisito.GUID
                                rowRelSearch.Ordine = dt.Rows.Count + 1
                                dt.AddrelARCampoRequisitoRow(rowRelSearch)
                            End If
                            boResult = True
                        Else
                            boResult = True
                        End If
                    Else
                        If rowRelSearch IsNot Nothing Then
                            rowRelSearch.Delete()
                            boResult = True
                        Else
                            boResult = True
                        End If
                    End If
                Else
                    Dim sTitolo = If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo)
                    BaseApp.Current.EventMan.Generate(15305, sTitolo) 'QUESTA AR è GIA STATA VERIFICATA
                End If
            Else
                BaseApp.Current.EventMan.Generate(15305, "<null>") 'QUESTA AR è GIA STATA VERIFICATA
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Adds a picture to an AR field whose state starts with "RW". It returns True only when the
    ''' chosen storage call succeeds, and False when no image is obtained.
    ''' </summary>
    Private Function priAddPicture(ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, ByVal imaSource As Image) As Boolean
        Dim boResult As Boolean
        Try
            If rowARCampo IsNot Nothing Then
                Dim sStato = If(rowARCampo.IsStatoNull, String.Empty, rowARCampo.Stato)
                If sStato.StartsWith("RW") Then

                    Dim intPictureMaxCount = Me.PictureMaxCount
                    ' A PictureMaxCount of 0 raises event 15301. When the field already holds the
                    ' maximum number of images, event 15303 is raised with the limit as text.
                    If intPictureMaxCount = 0 Then
                        BaseApp.Current.EventMan.Generate(15301)
                    ElseIf ImagesCountForGuid(rowARCampo.GUID) >= intPictureMaxCount Then
                        BaseApp.Current.EventMan.Generate(15303, CStr(intPictureMaxCount))
                    Else
                        Dim sFilePath As String = String.Empty
                        If imaSource Is Nothing Then
                            ' Without an image from the caller, priChoosePictureFromFile is asked
                            ' for one; sFilePath is passed along with it and then handed to the
                            ' storage calls.
                            imaSource = priChoosePictureFromFile(sFilePath)
                        End If

                        If imaSource IsNot Nothing Then
                            ' The stored image is fitted into 500x500 pixels with a white fill. It
                            ' goes to file sharing when FSProfile is set; otherwise it goes to the
                            ' database, which also receives the source image.
                            Dim imaNew As Image = Blob.ResizeFixedSize(imaSource, 500, 500, Color.White)
                            If FSProfile IsNot Nothing Then
                                boResult = priUploadPictureToFileSharing(rowARCampo, sFilePath, imaNew)
                            Else
                                boResult = priSavePictureToDB(rowARCampo, sFilePath, imaNew, imaSource)
                            End If
                        End If
                    End If
                Else
                    Dim sTitolo = If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo)
                    BaseApp.Current.EventMan.Generate(15305, sTitolo) 'QUESTA AR è GIA STATA VERIFICATA
                End If
            Else
                BaseApp.Current.EventMan.Generate(15305, "<null>") 'QUESTA AR è GIA STATA VERIFICATA
            End If

        Catch ex As Exception
            ' Unlike the other methods, this one reports exceptions through event 15309 instead of
            ' the global logger.
            boResult = False
            BaseApp.Current.EventMan.Generate(15309, ex)
        End Try
        Return boResult
    End Function

    ''' <summary>
    ''' Sets or clears the caption (DS) of a picture link on an AR field whose state starts with
    ''' "RW". An empty caption is stored as null, and an unchanged caption is not rewritten.
    ''' </summary>
    Private Function priEditPictureText(ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, ByVal rowRel As cemfuDataSet.relRTFAllegatoRow, ByVal sNewValue As String) As Boolean
        Dim boResult As Boolean
        Try
            If rowARCampo IsNot Nothing Then
                Dim sStato = If(rowARCampo.IsStatoNull, String.Empty, rowARCampo.Stato)
                If sStato.StartsWith("RW") Then
                    Dim sCurrent = If(rowRel.IsDSNull, String.Empty, rowRel.DS)
                    If sCurrent <> sNewValue Then
                        If String.IsNullOrEmpty(sNewValue) Then
                            rowRel.SetDSNull()
                        Else
                            rowRel.DS = sNewValue
                        End If
                    End If
                    boResult = True
                Else
                    Dim sTitolo = If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo)
                    BaseApp.Current.EventMan.Generate(15305, sTitolo) 'QUESTA AR è GIA STATA VERIFICATA
                End If
            Else
                BaseApp.Current.EventMan.Generate(15305, "<null>") 'QUESTA AR è GIA STATA VERIFICATA
            End If

        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function

#End Region

#Region " Apply Multiselection "

    ''' <summary>
    ''' Asks for confirmation, then applies the applicability value byApp to every selected hazard
    ''' node, or to the current item when nothing is selected. The confirmation label is chosen by
    ''' byApp: 1 gives "Presente", 255 gives "Non presente" and any other value gives "Non
    ''' esaminato". The method returns the number of cards created or edited, 0 when the user
    ''' declines, and Integer.MinValue on failure.
    ''' </summary>
    Private Function priMultiSetApp(ByVal byApp As Integer) As Integer
        Dim intCount As Integer
        Dim sMsg As String = String.Empty
        If byApp = 1 Then
            sMsg = BaseApp.GetString("Presente")
        ElseIf byApp = 255 Then
            sMsg = BaseApp.GetString("Non presente")
        Else
            sMsg = BaseApp.GetString("Non esaminato")
        End If
        ' Proceeds only when event 15112 is generated and the user then answers Yes.
        If BaseApp.Current.EventMan.Generate(15112, sMsg) AndAlso BaseApp.Current.EventMan.Display = Log.enMsgBoxResult.Yes Then
            Dim boResult As Boolean = True
            ' The wait cursor is disposed when this block ends, before the result message is
            ' shown.
            Using New clWaitCursor

                If lisNodeSelection IsNot Nothing AndAlso lisNodeSelection.Count > 0 Then
                    Dim ds As cemfuDataSet = Me.ConsumerDataSource
                    ' Nodes whose Tipo is "CAP" are skipped without failing. A GUID not found in
                    ' norPericolo counts as a failure. The loop stops at the first failure, so
                    ' nodes after it are left unchanged.
                    For Each guidTemp As Guid In lisNodeSelection
                        Dim rowPericolo = ds.norPericolo.FindByGUID(guidTemp)
                        If rowPericolo IsNot Nothing Then
                            If rowPericolo.Tipo <> "CAP" Then '88 per categoria pericolo
                                boResult = priNewSchedaOrEdit(rowPericolo, CByte(byApp), CByte(128)) IsNot Nothing
                                If boResult Then intCount += 1
                            End If
                        Else
                            boResult = False
                        End If
                        If Not boResult Then Exit For
                    Next
                Else
                    boResult = priNewSchedaOrEdit(CByte(byApp)) IsNot Nothing
                    If boResult Then intCount = 1
                End If

            End Using
            If boResult Then
                ' For example, 5 selected nodes of which one is "CAP" give 4 successes, so event
                ' 15102 receives the label, "4" and "5".
                Select Case intCount
                    Case 0
                        BaseApp.Current.EventMan.Generate(15110)
                    Case 1
                        BaseApp.Current.EventMan.Generate(15101, sMsg)
                    Case Else
                        BaseApp.Current.EventMan.Generate(15102, sMsg, CStr(intCount), CStr(lisNodeSelection.Count))
                End Select
                BaseApp.Current.EventMan.Display()
            Else
                ' Integer.MinValue tells failure apart from a declined prompt. Cards already
                ' changed before the failure remain changed in the dataset.
                intCount = Integer.MinValue
            End If
        End If

        Return intCount
    End Function

#End Region

#End Region

End Class
