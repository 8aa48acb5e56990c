' Helpers behind card editing in the form's typed dataset (ConsumerDataSource cast to
' cemfuDataSet). They build a new AR card for a card by cloning the fields of an existing AR that
' belongs to a sibling card, and set the card's header columns. They renumber or rename AR codes,
' edit field values and states while keeping the grid schema in step, and link or unlink signs to
' a field through shadow copies. Each helper catches its own exceptions, logs them through
' GlobalLogger, and reports failure as False or Nothing. Most of them also raise an EventMan
' event, offset by iErrorCodeIncrement, when given a null row.
Option Explicit On
Option Infer Off

Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Reports

Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " ENUMERAZIONI e COSTANTI "

#End Region

#Region " ATTRIBUTI/VARIABILI "

#End Region

#Region " FUNZIONI ausiliarie "

    ''' <summary>
    ''' Returns a new AR row added to docFTVRSchedaAR for rowScheda, with field rows copied from a
    ''' template AR. Returns Nothing when rowScheda is Nothing (event 14121 is raised), when no
    ''' candidate AR with at least one field is found (nothing is added then), or on exception.
    ''' </summary>
    Private Function priNewSchedaAR(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow) As cemfuDataSet.docFTVRSchedaARRow
        Dim rowSchedaAR As cemfuDataSet.docFTVRSchedaARRow = Nothing

        Try
            ' devo crearla
            If rowScheda IsNot Nothing Then
                With CType(ConsumerDataSource, cemfuDataSet)
                    'per ricreare la scheda AR uso la prima scheda di stessa applicabilità
                    'in questo modo se cè un requisito predefinito mantiene la sua compilazione
                    Dim sSelect As String = If(rowScheda.IsApplicabileNull, " Tipo = 'SC1' AND Applicabile IS NULL ", String.Format(" Tipo = 'SC1' AND Applicabile = {0} ", rowScheda.Applicabile))
                    ' Candidate cards are all SC1 cards with the same applicability, which may
                    ' include rowScheda itself. For example, Applicabile = 3 gives " Tipo = 'SC1'
                    ' AND Applicabile = 3 ", and a null Applicabile uses IS NULL.
                    Dim rowsSC As cemfuDataSet.docFTVRSchedaRow() = CType(.docFTVRScheda.Select(sSelect), cemfuDataSet.docFTVRSchedaRow())
                    Dim rowsCampi As cemfuDataSet.docFTVRSchedaARCampoRow() = Nothing
                    ' Stays Guid.Empty when rowScheda has no requirement relation; the loop below
                    ' then collects every candidate card instead of looking for a match.
                    Dim guidRequisito As Guid = Guid.Empty
                    Dim rowReq As cemfuDataSet.RequisitoRow = Nothing

                    If rowsSC IsNot Nothing AndAlso rowsSC.Length > 0 Then
                        ' devo verificare se la scheda ha un requisito predefinito
                        Dim sbOneSchedaAR As System.Text.StringBuilder = Nothing
                        Dim rowsAR As cemfuDataSet.docFTVRSchedaARRow() = Nothing

                        ' Only the first requirement relation of rowScheda counts; its
                        ' RequisitoRow also supplies the norm texts substituted into NOR fields
                        ' later.
                        Dim rowRequisiti As cemfuDataSet.relVRSchedaRequisitoRow() = rowScheda.GetrelVRSchedaRequisitoRows()
                        If rowRequisiti IsNot Nothing AndAlso rowRequisiti.Length > 0 Then
                            rowReq = rowRequisiti(0).RequisitoRow
                        End If
                        guidRequisito = If(rowReq IsNot Nothing, rowReq.GUID, Guid.Empty)

                        ' Builds the DataTable filter over AR rows. Non-matching cards are OR-ed
                        ' together, but a card linked to the same requirement replaces the whole
                        ' filter and stops the loop. Example: cards A, B, C where only B matches
                        ' give "A" after A, then just "B", and C is never visited.
                        For Each rSC As cemfuDataSet.docFTVRSchedaRow In rowsSC
                            Dim bExitFor As Boolean = False

                            ' per poter provare a recuperare una AR già compilata, devo verificare se ha un vincolo diretto con la stessa materia
                            If guidRequisito <> Guid.Empty Then
                                ' verifico se ha un requisito predefinito
                                For Each rowSchedaRequisito As cemfuDataSet.relVRSchedaRequisitoRow In rSC.GetrelVRSchedaRequisitoRows()
                                    ' Several matching relations on one card all rebuild the same
                                    ' single-card filter, so the result does not change.
                                    If rowSchedaRequisito.GUID_Requisito = guidRequisito Then
                                        sbOneSchedaAR = New System.Text.StringBuilder(" GUIDP_VRScheda = '")
                                        sbOneSchedaAR.Append(rSC.GUID.ToString)
                                        sbOneSchedaAR.Append("' ")
                                        bExitFor = True
                                    End If
                                Next
                            End If

                            ' A requirement match wins over every card collected before it.
                            If bExitFor Then
                                Exit For
                            Else
                                If sbOneSchedaAR Is Nothing Then
                                    sbOneSchedaAR = New System.Text.StringBuilder(" GUIDP_VRScheda = '")
                                    sbOneSchedaAR.Append(rSC.GUID.ToString)
                                    sbOneSchedaAR.Append("' ")
                                Else
                                    sbOneSchedaAR.AppendFormat(" OR GUIDP_VRScheda = '{0}' ", rSC.GUID.ToString)
                                End If
                            End If
                        Next

                        If sbOneSchedaAR IsNot Nothing Then
                            ' The OR filter can return AR rows of several cards, in table order,
                            ' not in card order.
                            rowsAR = CType(.docFTVRSchedaAR.Select(sbOneSchedaAR.ToString), cemfuDataSet.docFTVRSchedaARRow())
                        End If

                        ' In BACKGROUND sync mode AR rows may not be loaded yet, so when the
                        ' filter finds none, priLoadRequisitoSchedeAR is asked for AR rows of the
                        ' same candidate cards.
                        If SyncMode = "BACKGROUND" Then
                            If rowsAR Is Nothing OrElse rowsAR.Length = 0 Then
                                ' ho provato a caricare le AR on-demand, se non sono riuscito ad individuarne una la creo
                                rowsAR = priLoadRequisitoSchedeAR(rowsSC)
                            End If
                        End If

                        ' The template is the first AR, in returned order, that has at least one
                        ' field row; ARs without fields are skipped.
                        If rowsAR IsNot Nothing AndAlso rowsAR.Length > 0 Then
                            ' base: la prima scheda
                            For Each rAr As cemfuDataSet.docFTVRSchedaARRow In rowsAR
                                Dim guidSC As Guid = rAr.GUIDP_VRScheda

                                rowsCampi = Nothing
                                Dim rowCampi As cemfuDataSet.docFTVRSchedaARCampoRow() = rAr.GetdocFTVRSchedaARCampoRows()

                                If rowCampi IsNot Nothing AndAlso rowCampi.Length > 0 Then
                                    rowsCampi = rowCampi
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' Without template fields no AR is created, and the function returns Nothing
                    ' without raising an event.
                    If rowsCampi IsNot Nothing AndAlso rowsCampi.Length > 0 Then

                        ' concetto di base:
                        ' al momento della creazione della scheda AR prende i campi della scheda SC,
                        ' e successivamente NON ne rispecchia le modifiche.
                        ' Nel caso in cui venga ricreata una scheda AR, copio, per il momento, i campi nella stessa mamiera.

                        Dim guidAR As Guid = Guid.NewGuid
                        ' Running position of the copied field, used only when the template's
                        ' Ordine is null. For example, the third copied field with a null Ordine
                        ' gets 3.
                        Dim iOrdine As Integer = 1

                        rowSchedaAR = .docFTVRSchedaAR.NewdocFTVRSchedaARRow
                        rowSchedaAR.GUID = guidAR
                        rowSchedaAR.GUIDP_VRScheda = rowScheda.GUID
                        ' The CI code comes from cCount.GetAR; priRenSchedaAR can overwrite it
                        ' later.
                        rowSchedaAR.CI = cCount.GetAR(Nothing, rowScheda)
                        ' Revisione is Applicabile as two uppercase hex digits: 10 gives "0A", 255
                        ' gives "FF", and a null Applicabile gives "00".
                        rowSchedaAR.Revisione = If(rowScheda.IsApplicabileNull, "00", String.Format("{0:X2}", rowScheda.Applicabile))
                        ' The AR row is added before its fields so that each field's GUIDP_AR
                        ' refers to a parent that is already in the table.
                        .docFTVRSchedaAR.AdddocFTVRSchedaARRow(rowSchedaAR)

                        For Each rowCampoModello As cemfuDataSet.docFTVRSchedaARCampoRow In rowsCampi
                            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = .docFTVRSchedaARCampo.NewdocFTVRSchedaARCampoRow
                            Dim guidCampo As Guid = Guid.NewGuid
                            ' A null Tipo or Formato in the template falls back to EDI and RTF.
                            ' This fallback also decides whether the NOR branch below applies.
                            Dim sTipo As String = If(rowCampoModello.IsTipoNull, "EDI", rowCampoModello.Tipo)
                            Dim sFormato As String = If(rowCampoModello.IsFormatoNull, "RTF", rowCampoModello.Formato)

                            rowCampo.GUID = guidCampo
                            rowCampo.GUIDP_AR = guidAR

                            ' An RTF NOR template becomes a plain EDI field whose text carries the
                            ' requirement's norms. The value stays null when the template value is
                            ' null or when rowScheda has no requirement.
                            If sTipo = "NOR" AndAlso sFormato = "RTF" Then
                                rowCampo.Tipo = "EDI"
                                rowCampo.Formato = sFormato

                                ' il valore lo sostituisco con le norme
                                ' in tutti i casi il valore stesso viene rimosso
                                rowCampo.SetValoreNull()

                                If Not rowCampoModello.IsValoreNull Then
                                    If rowReq IsNot Nothing Then
                                        Dim sNormeRiferimento As String = If(rowReq.IsNormeRiferimentoNull, String.Empty, rowReq.NormeRiferimento)
                                        Dim sNormeA As String = If(rowReq.IsNormeANull, String.Empty, rowReq.NormeA)
                                        Dim sNormeC As String = If(rowReq.IsNormeCNull, String.Empty, rowReq.NormeC)
                                        Dim sNormeEN As String = If(rowReq.IsNormeCENELECNull, String.Empty, rowReq.NormeCENELEC)

                                        ' Leading CR, LF, tab and space are stripped. sValore is
                                        ' typed Object, so the Replace calls below are resolved at
                                        ' run time on the underlying String.
                                        Dim sValore As Object = rowCampoModello.Valore.TrimStart(Convert.ToChar(13), Convert.ToChar(10), Convert.ToChar(9), Convert.ToChar(32))
                                        ' Each cem4field placeholder is replaced by the matching
                                        ' norm text of the requirement, or removed when that
                                        ' column is null (empty string).
                                        sValore = sValore.Replace("{\*\cem4field NormeRiferimento}", sNormeRiferimento)
                                        sValore = sValore.Replace("{\*\cem4field NormeA}", sNormeA)
                                        sValore = sValore.Replace("{\*\cem4field NormeC}", sNormeC)
                                        sValore = sValore.Replace("{\*\cem4field NormeCenelec}", sNormeEN)

                                        rowCampo.Valore = CStr(sValore)
                                    End If
                                End If
                            Else
                                rowCampo.Tipo = sTipo
                                rowCampo.Formato = sFormato

                                If Not rowCampoModello.IsValoreNull Then
                                    rowCampo.Valore = rowCampoModello.Valore
                                Else
                                    rowCampo.SetValoreNull()
                                End If
                            End If

                            ' A null Stato falls back to "RWR", which starts with "RW", so the
                            ' copied field still accepts signs in priSelectAndUnSelectCartello.
                            rowCampo.Stato = If(rowCampoModello.IsStatoNull, "RWR", rowCampoModello.Stato)
                            rowCampo.Ordine = If(rowCampoModello.IsOrdineNull, iOrdine, rowCampoModello.Ordine)

                            If Not rowCampoModello.IsTitoloNull Then
                                rowCampo.Titolo = rowCampoModello.Titolo
                            Else
                                rowCampo.SetTitoloNull()
                            End If

                            If Not rowCampoModello.IsDSNull Then
                                rowCampo.DS = rowCampoModello.DS
                            Else
                                rowCampo.SetDSNull()
                            End If

                            If Not rowCampoModello.IsNoteNull Then
                                rowCampo.Note = rowCampoModello.Note
                            Else
                                rowCampo.SetNoteNull()
                            End If

                            ' The field row must be in the table before its norm relations are
                            ' copied, because the relations point to it through GUIDP_ARCampo.
                            .docFTVRSchedaARCampo.AdddocFTVRSchedaARCampoRow(rowCampo)
                            iOrdine += 1

                            priNewSchedaARCampoRelations(rowCampoModello, rowCampo)
                        Next
                    End If
                End With
            Else
                ' Raised only when no card was passed.
                BaseApp.Current.EventMan.Generate(14121 + Me.iErrorCodeIncrement)
            End If
        Catch ex As Exception
            ' Rows added before the exception stay in the dataset; only the return value is reset.
            rowSchedaAR = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return rowSchedaAR
    End Function

    ''' <summary>
    ''' Copies each norm relation of the template field to the new field. Relations whose NormaRow
    ''' does not resolve are skipped, and Ordine is copied only when it is set. Returns True even
    ''' when nothing was copied, and False only on exception.
    ''' </summary>
    Private Function priNewSchedaARCampoRelations(ByVal rowCampoModello As cemfuDataSet.docFTVRSchedaARCampoRow, ByVal rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow) As Boolean
        Dim bSuccess As Boolean = False

        Try
            With CType(ConsumerDataSource, cemfuDataSet)
                Dim rowRelACNs As cemfuDataSet.relARCampoNormaRow() = rowCampoModello.GetrelARCampoNormaRows
                Dim rowRelACN As cemfuDataSet.relARCampoNormaRow

                If Not rowRelACNs Is Nothing AndAlso rowRelACNs.Length > 0 Then
                    For Each rowRelACN In rowRelACNs
                        If rowRelACN.NormaRow IsNot Nothing Then
                            Dim rowNew As cemfuDataSet.relARCampoNormaRow = .relARCampoNorma.NewrelARCampoNormaRow
                            rowNew.GUIDP_ARCampo = rowCampo.GUID
                            rowNew.GUID_Norma = rowRelACN.GUID_Norma
                            If Not rowRelACN.IsOrdineNull Then
                                rowNew.Ordine = rowRelACN.Ordine
                            End If
                            .relARCampoNorma.AddrelARCampoNormaRow(rowNew)
                        End If
                    Next
                End If
            End With

            bSuccess = True
        Catch ex As Exception
            bSuccess = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bSuccess
    End Function

    Private Function priEditScheda(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow,
                                    ByVal sCampo As String,
                                    ByVal objValore As Object) As Boolean
        ' Convenience overload that passes boDefault = False.
        Return Me.priEditScheda(rowScheda, sCampo, objValore, False)
    End Function
    ''' <summary>
    ''' Sets one of four card columns by name: Firma, Mansione, dtScheda or Conforme. A null
    ''' rowScheda falls back to SelectedCard. Nothing clears the column, except Conforme, which
    ''' becomes 0. Any other sCampo changes nothing but still returns True.
    ''' </summary>
    Private Function priEditScheda(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow,
                                    ByVal sCampo As String,
                                    ByVal objValore As Object,
                                    ByVal boDefault As Boolean) As Boolean
        Dim bSuccess As Boolean = False

        Try
            If rowScheda Is Nothing Then
                rowScheda = Me.SelectedCard
            End If

            If rowScheda IsNot Nothing Then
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
                        ' A value that cannot convert to Date (or to Byte for Conforme) throws;
                        ' the exception is logged and False is returned.
                        rowScheda.dtScheda = CType(objValore, Date)
                    End If
                ElseIf sCampo = "Conforme" Then
                    If objValore Is Nothing Then
                        rowScheda.Conforme = 0
                    Else
                        rowScheda.Conforme = CType(objValore, Byte)
                    End If
                End If

                bSuccess = True
            Else
                ' Raised when both the argument and SelectedCard are Nothing.
                BaseApp.Current.EventMan.Generate(14121 + Me.iErrorCodeIncrement)
            End If
        Catch ex As Exception
            bSuccess = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bSuccess
    End Function

    ''' <summary>
    ''' Renumbers the CI of every non-deleted AR in array order, using a template chosen by document
    ''' language and Tipo. Deleted rows do not consume a number, and a null or empty array raises
    ''' event 14221.
    ''' </summary>
    Private Function priRenSchedaAR(ByVal rowsAR() As cemfuDataSet.docFTVRSchedaARRow) As Boolean
        Dim bSuccess As Boolean = False

        Try
            If rowsAR IsNot Nothing AndAlso rowsAR.Length > 0 Then
                Dim sTmplCI As String = "AR-{0:000}"
                ' Upper-casing makes "en" and "En" take the English prefixes. For example, EN with
                ' VR2 gives HZA-001, HZA-002, and so on; any other language with CR2 gives CR-001.
                Select Case LocalizzazioneDocumento.ToUpperInvariant
                    Case "EN"
                        Select Case Tipo
                            Case "VR2", "VX2"
                                sTmplCI = "HZA-{0:000}"
                            Case "CR2"
                                sTmplCI = "ECR-{0:000}"
                            Case Else
                                sTmplCI = "RQA-{0:000}"
                        End Select
                    Case Else
                        Select Case Tipo
                            Case "VR2", "VX2"
                                sTmplCI = "AR-{0:000}"
                            Case "CR2"
                                sTmplCI = "CR-{0:000}"
                            Case Else
                                sTmplCI = "AR-{0:000}"
                        End Select
                End Select
                Dim iCounter As Integer = 0

                For Each rAR As cemfuDataSet.docFTVRSchedaARRow In rowsAR
                    If rAR.RowState <> DataRowState.Deleted Then
                        iCounter += 1

                        Dim sCI As String = If(rAR.IsCINull, String.Empty, rAR.CI)
                        ' The {0:000} format pads to at least three digits: counter 7 gives
                        ' "AR-007", and 1000 gives "AR-1000".
                        Dim sNewCI As String = String.Format(sTmplCI, iCounter)
                        ' CI codes are held to at most 10 characters, the same limit used by the
                        ' single-row rename.
                        If sNewCI.Length > 10 Then
                            sNewCI = sNewCI.Substring(0, 10)
                        End If

                        ' Only rows whose code actually differs are written.
                        If sCI <> sNewCI Then
                            rAR.CI = sNewCI
                        End If
                    End If
                Next

                bSuccess = True
            Else
                BaseApp.Current.EventMan.Generate(14221 + Me.iErrorCodeIncrement)
            End If
        Catch ex As Exception
            bSuccess = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bSuccess
    End Function

    ''' <summary>
    ''' Renames one AR by asking the user through frmGenericInputBox, with input limited to 10
    ''' characters. The title and prompt mention RESS conformity for CR2 and risk analysis
    ''' otherwise. Empty or unchanged input leaves CI as it was but still returns True. A null or
    ''' deleted row raises event 14221.
    ''' </summary>
    Private Function priRenSchedaAR(ByVal rowAR As cemfuDataSet.docFTVRSchedaARRow) As Boolean
        Dim bSuccess As Boolean = False

        Try
            If rowAR IsNot Nothing AndAlso rowAR.RowState <> DataRowState.Deleted Then
                Dim iLen As Integer = 10
                Dim sCI As String = If(rowAR.IsCINull, String.Empty, rowAR.CI)
                Dim sNewCI As String = String.Empty
                If Tipo = "CR2" Then
                    sNewCI = frmGenericInputBox.ShowModal(BaseApp.GetString("Rinomina conformità RESS (CR)"), BaseApp.GetStringFormat("Inserisci il nuovo codice per la conformità RESS (CR) '{0}':", sCI), BaseApp.GetString("Rinomina conformità RESS (CR)"), sCI, iLen).Trim
                Else
                    sNewCI = frmGenericInputBox.ShowModal(BaseApp.GetString("Rinomina analisi del rischio"), BaseApp.GetStringFormat("Inserisci il nuovo codice per l'analisi del rischio '{0}':", sCI), BaseApp.GetString("Rinomina analisi del rischio"), sCI, iLen).Trim
                End If

                If Not String.IsNullOrEmpty(sNewCI) AndAlso sCI <> sNewCI Then
                    ' Truncation is applied again here, in case the input box returns more than
                    ' iLen characters.
                    If sNewCI.Length > iLen Then
                        sNewCI = sNewCI.Substring(0, iLen)
                    End If
                    rowAR.CI = sNewCI
                End If

                bSuccess = True
            Else
                BaseApp.Current.EventMan.Generate(14221 + Me.iErrorCodeIncrement)
            End If
        Catch ex As Exception
            bSuccess = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bSuccess
    End Function

    ''' <summary>
    ''' Writes a field's value by GUID and mirrors it into the grid's schema entry, when there is
    ''' one. Values are compared as strings, so a null value and an empty input count as equal and
    ''' nothing is written. Empty input stores null. An unknown GUID returns False with no event.
    ''' </summary>
    Private Function priEditCampo(ByVal gGUID As Guid, ByVal objValore As Object) As Boolean
        Dim bSuccess As Boolean = False

        Try
            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(gGUID)

            If rowCampo IsNot Nothing Then
                Dim sOldValore As String = If(rowCampo.IsValoreNull, String.Empty, rowCampo.Valore.ToString)
                Dim sNewValore As String = If(objValore Is Nothing, String.Empty, objValore.ToString)

                If sOldValore <> sNewValore Then
                    ' esiste una modifica
                    Dim clCampo As grdCampiRtfDataGridView.clCampo = Me.grdAR.Schema(rowCampo.GUID)

                    ' An empty string is never stored: both the row and the schema entry get null.
                    If String.IsNullOrEmpty(sNewValore) Then
                        rowCampo.SetValoreNull()
                        If clCampo IsNot Nothing Then
                            clCampo.Valore = Nothing
                        End If
                    Else
                        rowCampo.Valore = sNewValore
                        If clCampo IsNot Nothing Then
                            clCampo.Valore = sNewValore
                        End If
                    End If
                End If

                bSuccess = True
            End If
        Catch ex As Exception
            bSuccess = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bSuccess
    End Function
    ''' <summary>
    ''' Same pattern as priEditCampo, for Stato. Clearing sets the row's Stato to null but the
    ''' schema's Stato to String.Empty.
    ''' </summary>
    Private Function priEditCampoStato(ByVal gGUID As Guid, ByVal sCurrentStato As String) As Boolean
        Dim bSuccess As Boolean = False

        Try
            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(gGUID)

            If rowCampo IsNot Nothing Then
                Dim sOldStato As String = If(rowCampo.IsStatoNull, String.Empty, rowCampo.Stato.ToString)

                If sOldStato <> sCurrentStato Then
                    ' esiste una modifica
                    Dim clCampo As grdCampiRtfDataGridView.clCampo = Me.grdAR.Schema(rowCampo.GUID)

                    If String.IsNullOrEmpty(sCurrentStato) Then
                        rowCampo.SetStatoNull()
                        If clCampo IsNot Nothing Then
                            clCampo.Stato = String.Empty
                        End If
                    Else
                        rowCampo.Stato = sCurrentStato
                        If clCampo IsNot Nothing Then
                            clCampo.Stato = sCurrentStato
                        End If
                    End If
                End If

                bSuccess = True
            End If
        Catch ex As Exception
            bSuccess = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bSuccess
    End Function

    ''' <summary>
    ''' Links a sign to an AR field (select) or unlinks it (deselect). Both are allowed only when
    ''' the field's Stato starts with "RW"; otherwise event 14304 is raised with the field title.
    ''' Returns True only when a link was created, restored or deleted. Selecting an already-linked
    ''' sign or deselecting an unlinked one returns False.
    ''' </summary>
    Private Function priSelectAndUnSelectCartello(ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, ByVal rowCartello As cemfuDataSet.norCartelloRow, ByVal boSelect As Boolean) As Boolean
        Dim bSuccess As Boolean = False

        Try
            If rowARCampo IsNot Nothing AndAlso rowCartello IsNot Nothing Then
                Dim sStato As String = If(rowARCampo.IsStatoNull, String.Empty, rowARCampo.Stato)

                If sStato.StartsWith("RW") = True Then
                    With CType(ConsumerDataSource, cemfuDataSet)
                        ' A null sign state counts as "CRE", so the sign is handled as a master
                        ' and not as a shadow.
                        Dim sStatoCartello As String = If(rowCartello.IsStatoNull, "CRE", rowCartello.Stato)
                        Dim rowsRelCampoCartello As cemfuDataSet.relARCampoCartelloDataTable = .relARCampoCartello
                        Dim rowRelCampoCartello As cemfuDataSet.relARCampoCartelloRow = rowsRelCampoCartello.FindByGUIDP_ARCampoGUID_norCartello(rowARCampo.GUID, rowCartello.GUID)
                        ' A master being selected is also already linked when the field holds one of its shadows.
                        If rowRelCampoCartello Is Nothing AndAlso boSelect AndAlso sStatoCartello <> "SHA" Then rowRelCampoCartello = rowARCampo.GetrelARCampoCartelloRows().FirstOrDefault(Function(r) r.norCartelloRow IsNot Nothing AndAlso Not r.norCartelloRow.IsGUIDP_norCartelloMasterNull AndAlso r.norCartelloRow.GUIDP_norCartelloMaster = rowCartello.GUID)
                        ' The position counts every row of relARCampoCartello, including rows of
                        ' other fields and deleted rows. For example, 4 rows in the table gives
                        ' Ordine 5.
                        Dim iOrdine As Integer = rowsRelCampoCartello.Rows.Count + 1

                        ' Selecting a sign that is already linked, directly or through one of its
                        ' shadows, changes nothing.
                        If boSelect Then
                            ' SELEZIONA
                            If rowRelCampoCartello Is Nothing Then
                                ' creo SEMPRE la copia
                                Dim rowsNewCartello As cemfuDataSet.norCartelloRow = rowCartello

                                If sStatoCartello <> "SHA" Then
                                    ' Masters are never linked directly: the factory generates a
                                    ' shadow copy, and that shadow is linked. If the factory
                                    ' returns Nothing, nothing is linked and the result is False.
                                    rowsNewCartello = CType(DataObjectFactoryAssistant.Instance(factory).GenerateShadowFromMaster(CType(ConsumerDataSource, cemfuDataSet), rowCartello), cemfuDataSet.norCartelloRow)
                                End If

                                If rowsNewCartello IsNot Nothing Then
                                    ' Looks only among deleted link rows for the same field and
                                    ' sign, so a link removed earlier in this session is revived
                                    ' instead of duplicated.
                                    Dim rowsAlreadyExists As cemfuDataSet.relARCampoCartelloRow() = CType(rowsRelCampoCartello.Select(String.Format(" GUIDP_ARCampo = '{0}' AND GUID_norCartello = '{1}' ", rowARCampo.GUID.ToString, rowsNewCartello.GUID.ToString), String.Empty, DataViewRowState.Deleted), cemfuDataSet.relARCampoCartelloRow())

                                    If rowsAlreadyExists IsNot Nothing AndAlso rowsAlreadyExists.Length > 0 Then
                                        rowRelCampoCartello = rowsAlreadyExists(0)
                                        ' RejectChanges undoes the pending deletion and restores
                                        ' the row's original values. Ordine is then forced to the
                                        ' current end position.
                                        rowRelCampoCartello.RejectChanges()

                                        If rowRelCampoCartello.IsOrdineNull Then
                                            rowRelCampoCartello.Ordine = iOrdine
                                        Else
                                            If rowRelCampoCartello.Ordine <> iOrdine Then
                                                rowRelCampoCartello.Ordine = iOrdine
                                            End If
                                        End If
                                    Else
                                        ' A fresh link row is created only when no deleted one
                                        ' exists. Its Ordine equals iOrdine, because no row has
                                        ' been added since that count.
                                        rowRelCampoCartello = rowsRelCampoCartello.NewrelARCampoCartelloRow
                                        rowRelCampoCartello.GUIDP_ARCampo = rowARCampo.GUID
                                        rowRelCampoCartello.GUID_norCartello = rowsNewCartello.GUID
                                        rowRelCampoCartello.Ordine = rowsRelCampoCartello.Rows.Count + 1
                                        rowsRelCampoCartello.AddrelARCampoCartelloRow(rowRelCampoCartello)
                                    End If

                                    bSuccess = True
                                End If
                            End If
                        Else
                            ' DESELEZIONA
                            If rowRelCampoCartello IsNot Nothing Then
                                ' Delete marks a loaded link as deleted, which the select branch
                                ' can later revive. A link added in this session is removed
                                ' outright.
                                rowRelCampoCartello.Delete()

                                ' Only shadows are passed to the factory for cleanup of records
                                ' that are no longer referenced; a master sign is left untouched.
                                If sStatoCartello = "SHA" Then
                                    DataObjectFactoryAssistant.Instance(factory).RemoveNotReferencedRecord(CType(ConsumerDataSource, cemfuDataSet), rowCartello)
                                End If

                                bSuccess = True
                            End If
                        End If
                    End With
                Else
                    ' A null title is reported as "<null>", the same text used when a row argument
                    ' is missing.
                    Dim sTitolo As String = If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo)
                    BaseApp.Current.EventMan.Generate(14304 + Me.iErrorCodeIncrement, sTitolo)
                End If
            Else
                BaseApp.Current.EventMan.Generate(14304 + Me.iErrorCodeIncrement, "<null>")
            End If
        Catch ex As Exception
            bSuccess = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bSuccess
    End Function

#End Region

End Class
