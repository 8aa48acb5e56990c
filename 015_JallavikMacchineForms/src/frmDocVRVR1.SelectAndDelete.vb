' Helpers of the frmDocVRVR1 form that change rows of the typed dataset returned by
' ConsumerDataSource. They link and unlink hazards and requirements to a field row, add, caption
' and delete its pictures, bulk-set applicability or conformity over the selected requirement
' nodes, and cascade-delete cards with their AR rows, fields and links. Every edit first requires
' the field's Stato to start with "RW"; a null Stato counts as empty, so it fails that test.
' Failures raise EventMan events offset by iErrorCodeIncrement, or are appended to GlobalLogger,
' and reach the caller only as a False result or a sentinel count. The delete helpers call one
' another from card down to field, always removing child rows before their parent.
Imports System.Drawing
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Macchine.Core.Files
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Parts
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Selection
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.Misc
Imports Jallavik.Framework.Core.BLOB
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Aga.Controls.Tree
Imports Jallavik.Macchine.Core.UI.Selection.Events

Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements ISupportsEditExtended,
        IWinManagerReferenceWindow,
        IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)


#Region "Utility methods"
    ''' <summary>
    ''' Links or unlinks a hazard and a field through relARCampoPericolo, and returns True only when
    ''' a link row was actually created, revived or deleted. Selecting a hazard that is already
    ''' linked, or unselecting one that is not, returns False, just as a read-only field, a Nothing
    ''' argument or an exception does. A hazard whose Stato is not "SHA" (null counts as "CRE") is
    ''' never linked directly: the link targets a shadow row produced from it by
    ''' GenerateShadowFromMaster.
    ''' </summary>
    Private Function priSelectAndUnSelectPericolo( _
                            ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, _
                            ByVal rowPericolo As cemfuDataSet.norPericoloRow, _
                            ByVal boSelect As Boolean) As Boolean
        Dim boRet As Boolean = False
        Try
            If (Not rowARCampo Is Nothing AndAlso Not rowPericolo Is Nothing) Then
                ' Creare il legame?
                If ((If(rowARCampo.IsStatoNull(), String.Empty, rowARCampo.Stato)).StartsWith("RW")) Then
                    Dim cemfuDS As cemfuDataSet = ConsumerDataSource
                    ' Sorgente: scheda o file comune.
                    Dim Stato As String = If(rowPericolo.IsStatoNull, "CRE", rowPericolo.Stato)
                    ' Cerca il legame: deve esistere in caso di deselect o CRE o SHA ma già legato.
                    Dim tblRel As relARCampoPericoloDataTable = cemfuDS.relARCampoPericolo
                    ' The existing link is looked up with the GUID of the row passed in; a master
                    ' being selected is also already linked when the field holds one of its shadows.
                    Dim rowRel As relARCampoPericoloRow = tblRel.FindByGUIDP_ARCampoGUID_norPericolo _
                        (rowARCampo.GUID, rowPericolo.GUID)
                    ' This fallback runs only when selecting a non-"SHA" hazard. Links whose
                    ' hazard row is missing or has a null GUIDP_norPericoloMaster are skipped, so
                    ' without this step a second shadow of the same master would be generated and
                    ' linked.
                    If (rowRel Is Nothing AndAlso boSelect AndAlso Stato <> "SHA") Then rowRel = rowARCampo.GetrelARCampoPericoloRows().FirstOrDefault( _
                        Function(r) r.norPericoloRow IsNot Nothing AndAlso Not r.norPericoloRow.IsGUIDP_norPericoloMasterNull AndAlso r.norPericoloRow.GUIDP_norPericoloMaster = rowPericolo.GUID)
                    ' Rows.Count also counts rows in Deleted state and the links of every field,
                    ' so the order is one past the whole table. Example: 3 rows in the table, one
                    ' of them deleted, gives Ordine 4. Orders therefore grow but have gaps within
                    ' one field.
                    Dim iNewOrder As Integer = tblRel.Rows.Count + 1
                    If (boSelect) Then
                        If (rowRel Is Nothing) Then ' Non legato?
                            Dim rowPericoloTrg As cemfuDataSet.norPericoloRow = rowPericolo
                            ' A "SHA" hazard is linked as it is. Any other state links a newly
                            ' generated shadow, so rowPericoloTrg may stay Nothing if generation
                            ' fails.
                            If (Stato <> "SHA") Then
                                rowPericoloTrg = DataObjectFactoryAssistant.Instance(Me.factory). _
                                                    GenerateShadowFromMaster(cemfuDS, rowPericolo)
                            End If
                            ' Eventuale scheda
                            If (Not rowPericoloTrg Is Nothing) Then
                                ' Searches only rows deleted earlier in this session for the same
                                ' field and target GUIDs. This lets a removed link be revived
                                ' instead of a second row being added for the same pair.
                                Dim lisRowsDeleted() As relARCampoPericoloRow = _
                                    tblRel.Select(String.Format( _
                                        " GUIDP_ARCampo = '{0}' AND GUID_norPericolo = '{1}' ", _
                                        rowARCampo.GUID.ToString, _
                                        rowPericoloTrg.GUID.ToString), _
                                            String.Empty, DataViewRowState.Deleted)
                                If (Not lisRowsDeleted Is Nothing AndAlso lisRowsDeleted.Length > 0) Then
                                    ' Trovato
                                    rowRel = lisRowsDeleted(0)
                                    ' RejectChanges restores the deleted row to its values from
                                    ' before the delete. Ordine is then set as for a new link, so
                                    ' the revived link moves to the end.
                                    rowRel.RejectChanges()
                                    If (rowRel.IsOrdineNull) Then
                                        rowRel.Ordine = iNewOrder
                                    Else
                                        If (rowRel.Ordine <> iNewOrder) Then
                                            ' Riordina
                                            rowRel.Ordine = iNewOrder
                                        End If
                                    End If
                                Else
                                    ' No deleted link exists for this pair, so a fresh row is
                                    ' added with the computed order.
                                    rowRel = tblRel.NewrelARCampoPericoloRow
                                    rowRel.GUIDP_ARCampo = rowARCampo.GUID
                                    rowRel.GUID_norPericolo = rowPericoloTrg.GUID
                                    rowRel.Ordine = iNewOrder
                                    tblRel.AddrelARCampoPericoloRow(rowRel)
                                End If
                                boRet = True
                            Else
                                ' Errore di generazione shadow
                            End If
                        Else
                            ' E' già presente, non cambio niente
                        End If
                    Else
                        ' Unselect uses only the direct lookup on the given hazard's GUID; the
                        ' master-to-shadow fallback above applies to select only.
                        If (Not rowRel Is Nothing) Then
                            ' On a row added in this session, Delete removes it from the table.
                            ' Any other row stays in Deleted state until the dataset is saved or
                            ' rejected.
                            rowRel.Delete()
                            ' A "SHA" hazard is passed to RemoveNotReferencedRecord only after its
                            ' link is deleted, so the deleted link is not among the rows still
                            ' referring to it.
                            If (Stato = "SHA") Then
                                ' Rimuove eventuale reference single
                                DataObjectFactoryAssistant.Instance(Me.factory).RemoveNotReferencedRecord(cemfuDS, rowPericolo)
                            End If
                            boRet = True
                        Else
                            ' E' già assente, non cambio niente
                            '  Dovrei cercare dalle righe CANCELLATE?
                        End If
                    End If
                Else
                    ' A field whose Stato does not start with "RW" is treated as read-only. The
                    ' event receives the field title, or "<null>", and no row is touched.
                    BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, _
                        If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo))
                End If
            Else
                BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, "<null>")
            End If
        Catch ex As Exception
            ' The exception is logged and not shown; the caller only sees False.
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet
    End Function
    ''' <summary>
    ''' Same link/unlink flow as priSelectAndUnSelectPericolo, applied to requirements, with no
    ''' shadows: the link always targets the requirement passed in. Here selecting an existing link
    ''' or unselecting a missing one also returns True. False therefore means only a read-only
    ''' field, a Nothing argument or an exception.
    ''' </summary>
    Private Function priSelectAndUnSelectRequisito( _
                            ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, _
                            ByVal rowRequisito As cemfuDataSet.RequisitoRow, _
                            ByVal boSelect As Boolean) As Boolean
        Dim boRet As Boolean = False
        Try
            If (Not rowARCampo Is Nothing AndAlso Not rowRequisito Is Nothing) Then
                ' Creare il legame?
                If ((If(rowARCampo.IsStatoNull(), String.Empty, rowARCampo.Stato)).StartsWith("RW")) Then
                    Dim tblRel As relARCampoRequisitoDataTable = CType(ConsumerDataSource, cemfuDataSet).relARCampoRequisito
                    Dim rowRel As relARCampoRequisitoRow = tblRel.FindByGUIDP_ARCampoGUID_Requisito _
                        (rowARCampo.GUID, rowRequisito.GUID)
                    ' As with hazards, deleted rows and the links of other fields are counted, so
                    ' this is one past the table's total row count.
                    Dim iNewOrder As Integer = tblRel.Rows.Count + 1
                    If (boSelect) Then
                        If (rowRel Is Nothing) Then ' Non legato?
                            ' Revives a link to the same requirement deleted earlier in this
                            ' session rather than adding a duplicate row for the pair.
                            Dim lisRowsDeleted() As relARCampoRequisitoRow = tblRel.Select( _
                                String.Format(" GUIDP_ARCampo = '{0}' AND GUID_Requisito = '{1}' ", _
                                    rowARCampo.GUID.ToString, _
                                    rowRequisito.GUID.ToString), _
                                    String.Empty, DataViewRowState.Deleted)
                            If (Not lisRowsDeleted Is Nothing AndAlso lisRowsDeleted.Length > 0) Then
                                ' Trovato
                                rowRel = lisRowsDeleted(0)
                                ' The restored row keeps its old values; only Ordine is moved to
                                ' the end below.
                                rowRel.RejectChanges()

                                If (rowRel.IsOrdineNull) Then
                                    rowRel.Ordine = iNewOrder
                                Else
                                    If (rowRel.Ordine <> iNewOrder) Then
                                        ' Riordina
                                        rowRel.Ordine = iNewOrder
                                    End If
                                End If
                            Else
                                rowRel = tblRel.NewrelARCampoRequisitoRow
                                rowRel.GUIDP_ARCampo = rowARCampo.GUID
                                rowRel.GUID_Requisito = rowRequisito.GUID
                                ' Evaluated before AddrelARCampoRequisitoRow, so this equals
                                ' iNewOrder.
                                rowRel.Ordine = tblRel.Rows.Count + 1
                                tblRel.AddrelARCampoRequisitoRow(rowRel)
                            End If
                            boRet = True
                        Else
                            ' E' già presente, non cambio niente
                            boRet = True
                        End If
                    Else
                        ' Deleting an existing link and finding none both report success.
                        If (Not rowRel Is Nothing) Then
                            rowRel.Delete()
                            boRet = True
                        Else
                            ' E' già assente, dovrei cercare dalle righe CANCELLATE?
                            boRet = True
                        End If
                    End If
                Else
                    BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, _
                        If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo))
                End If
            Else
                BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, "<null>")
            End If
        Catch ex As Exception
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet
    End Function
    ''' <summary>
    ''' Adds one picture to a field. It checks editability, then compares PictureMaxCount against
    ''' ImagesCountForGuid for this field, takes the image from imaSource or from a file chooser,
    ''' resizes it and stores it. True comes only from the storing step. A cancelled chooser returns
    ''' False without raising any event.
    ''' </summary>
    Private Function priAddPicture( _
                        ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, _
                        ByVal imaSource As Image) As Boolean
        ' Aggiunge una immagine.
        '  NOTA: se viene passata una immagine l'utente NON può scegliere quale.
        Dim sNomeFile As String
        Dim imaRic As Image
        Dim imaRet As Image
        Dim boRet As Boolean = False
        Try
            If (Not rowARCampo Is Nothing) Then
                If ((If(rowARCampo.IsStatoNull(), String.Empty, rowARCampo.Stato)).StartsWith("RW")) Then
                    Dim iMaxPictureCount As Integer = Me.PictureMaxCount
                    ' A limit of 0 rejects the picture before any count is taken.
                    If (iMaxPictureCount = 0) Then
                        ' Non possono essere associate immagini a questo campo 
                        '  DOMANDA: come lo valorizzo?
                        ' RISPOSTA: dall'IMGLIST (da usare come maschera).
                        BaseApp.Current.EventMan.Generate(14301 + iErrorCodeIncrement)
                    Else
                        ' Example: a limit of 3 with 3 pictures already on the field raises the
                        ' limit event with 3 as argument, and no chooser is shown.
                        If (Me.ImagesCountForGuid(rowARCampo.GUID) >= iMaxPictureCount) Then
                            ' Numero max immagini raggiunto
                            BaseApp.Current.EventMan.Generate(14303 + iErrorCodeIncrement, iMaxPictureCount)
                        Else
                            ' The file name stays empty when the image comes from imaSource; only
                            ' the chooser path can supply one.
                            sNomeFile = String.Empty
                            If (imaSource Is Nothing) Then
                                imaRic = priChoosePictureFromFile(sNomeFile)
                            Else
                                ' Fornita dall'esterno
                                imaRic = imaSource
                            End If
                            If (Not imaRic Is Nothing) Then
                                ' The stored image is always the one passed through
                                ' ResizeFixedSize with 500 by 500 and white fill, whatever the
                                ' source size.
                                imaRet = Me.Blob.ResizeFixedSize(imaRic, 500, 500, System.Drawing.Color.White)
                                '  La salvi in DB.....
                                If (Not Me.FSProfile Is Nothing) Then
                                    ' When a file-sharing profile exists, only the resized image
                                    ' and the file name are uploaded; the database path is not
                                    ' used.
                                    boRet = priUploadPictureToFileSharing(rowARCampo, sNomeFile, imaRet)
                                Else
                                    ' Without a profile, the database path receives both the
                                    ' resized image and the unresized original.
                                    boRet = priSavePictureToDB(rowARCampo, sNomeFile, imaRet, imaRic)
                                End If
                            Else
                                ' Scartato dall'utente , oppure errore imprevisto

                            End If
                        End If
                    End If
                Else
                    BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, _
                        If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo))
                End If
            Else
                ' Valore nothing
                BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, "<null>")
            End If
        Catch ex As Exception
            ' Unlike the other helpers here, the exception goes to EventMan as an event argument,
            ' not to GlobalLogger.
            boRet = False
            ' Problemi aggiunta immagine.
            '  ERRORE: %0 Impossibile aggiungere l'immagine dovuto a errore interno (%1).
            BaseApp.Current.EventMan.Generate(14309 + iErrorCodeIncrement, ex)
        End Try
        Return boRet
    End Function
    ''' <summary>
    ''' Writes sNewValue into the DS column of a picture link row, once the field passes the "RW"
    ''' check.
    ''' </summary>
    Private Function priEditPictureText( _
                        ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, _
                        ByVal rowRel As cemfuDataSet.relRTFAllegatoRow, _
                        ByVal sNewValue As String) As Boolean
        Dim boRet As Boolean = False
        Try
            If (Not rowARCampo Is Nothing) Then
                If ((If(rowARCampo.IsStatoNull(), String.Empty, rowARCampo.Stato)).StartsWith("RW")) Then
                    Dim sDataSetValue As String = If(rowRel.IsDSNull, _
                        String.Empty, rowRel.DS)
                    ' Writing only on change leaves the row's state untouched when the text is the
                    ' same. Null and empty compare equal, so clearing an already null value writes
                    ' nothing.
                    If (sDataSetValue <> sNewValue) Then
                        ' Empty text is stored as DBNull rather than as an empty string.
                        If (String.IsNullOrEmpty(sNewValue)) Then
                            rowRel.SetDSNull()
                        Else
                            rowRel.DS = sNewValue
                        End If
                    End If
                    ' True also when the value was unchanged.
                    boRet = True
                Else
                    BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, _
                        If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo))
                End If
            Else
                BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, "<null>")
            End If
        Catch ex As Exception
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet
    End Function

    ''' <summary>
    ''' Sets applicability on many cards at once: byApp 1 and 255 pick their own labels, and any
    ''' other value picks the "not examined" label. Work starts only if Generate returns True and
    ''' the user answers Yes. The result is 0 when declined or when nothing qualifies, the number of
    ''' cards handled on success, and Integer.MinValue on failure.
    ''' </summary>
    Private Function priMultiSetApp(ByVal byApp As Integer) As Integer
        Dim iTot As Integer = 0
        Dim sAppl As String = String.Empty
        If (byApp = 1) Then
            sAppl = BaseApp.GetString("Applicabile")
        Else
            If (byApp = 255) Then
                sAppl = BaseApp.GetString("Non applicabile")
            Else
                sAppl = BaseApp.GetString("Non esaminato")
            End If
        End If
        If (BaseApp.Current.EventMan.Generate(14112 + iErrorCodeIncrement, sAppl)) Then
            If (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes) Then
                Dim boOk As Boolean = True
                ' The wait cursor is held for the whole loop and released by Using even when an
                ' exception escapes.
                Using New clWaitCursor
                    ' lisNodeSelection holds GUIDs of the selected requirement nodes. With no
                    ' selection, the value goes to the single global card instead.
                    If (Not Me.lisNodeSelection Is Nothing AndAlso Me.lisNodeSelection.Count > 0) Then
                        Dim cemfuDS As cemfuDataSet = Me.ConsumerDataSource
                        ' Tutto quanto sotto tra requisiti
                        For Each guNS As System.Guid In Me.lisNodeSelection
                            Dim rowReq As cemfuDataSet.RequisitoRow = cemfuDS.Requisito.FindByGUID(guNS)
                            If (Not rowReq Is Nothing) Then
                                ' Tipo barre escluso
                                If (If(rowReq.IsTipoNull, "CAP", rowReq.Tipo.ToUpperInvariant) <> "CAP") Then
                                    ' Each requirement whose Tipo is not "CAP" gets its card
                                    ' created or edited through priNewSchedaOrEdit, with 128
                                    ' passed unchanged as the third argument. A Nothing result
                                    ' counts as failure. A null Tipo is treated as "CAP" and
                                    ' skipped without being counted.
                                    boOk = Not Me.priNewSchedaOrEdit(rowReq, byApp, 128) _
                                                Is Nothing
                                    If (boOk) Then
                                        iTot += 1
                                    End If
                                End If
                            Else
                                ' Impossibile caricare scheda: errore importante.
                                boOk = False
                            End If
                            ' The first failure stops the loop. Cards handled before it keep their
                            ' changes, and the method returns Integer.MinValue.
                            If (Not boOk) Then
                                Exit For
                            End If
                        Next
                    Else
                        ' Globale, carica la scheda GLOBALE
                        boOk = Not Me.priNewSchedaOrEdit(byApp) Is Nothing
                        ' The global path counts as exactly one card.
                        If (boOk) Then
                            iTot = 1
                        End If
                    End If
                End Using
                If (boOk) Then
                    ' Example: 5 GUIDs selected, 2 of them "CAP", 3 cards done gives iTot 3, and
                    ' the message receives sAppl, 3 and 5. iTot is 0 when every selected
                    ' requirement is "CAP".
                    If (iTot = 0) Then
                        BaseApp.Current.EventMan.Generate(14110 + iErrorCodeIncrement)
                    ElseIf (iTot = 1) Then
                        BaseApp.Current.EventMan.Generate(14101 + iErrorCodeIncrement, sAppl)
                    Else
                        BaseApp.Current.EventMan.Generate(14102 + iErrorCodeIncrement, sAppl, iTot, Me.lisNodeSelection.Count)
                    End If
                    BaseApp.Current.EventMan.Display()
                Else
                    ' MinValue keeps a failure distinct from 0, which means declined or nothing to
                    ' do.
                    iTot = Integer.MinValue
                End If
            End If
        End If
        Return iTot
    End Function
    ''' <summary>
    ''' Conformity counterpart of priMultiSetApp, with the same confirmation, selection, "CAP"
    ''' skipping and return values. Applicability is always passed as 1. byCon is expected to lie in
    ''' 0–255, because it is converted to Byte for each requirement.
    ''' </summary>
    Private Function priMultiSetCon(ByVal byCon As Integer) As Integer
        Dim iTot As Integer = 0
        Dim sConf As String = String.Empty
        If (byCon = 1) Then
            sConf = BaseApp.GetString("Conforme")
        Else
            If (byCon = 255) Then
                sConf = BaseApp.GetString("Non conforme")
            Else
                sConf = BaseApp.GetString("Conformità non esaminata")
            End If
        End If
        If (BaseApp.Current.EventMan.Generate(14122 + iErrorCodeIncrement, sConf)) Then
            If (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes) Then
                ' Impongo sempre schede NC solo a campi con Applicabile =True
                Dim byApp As Byte = 1
                Dim boOk As Boolean = True
                Using New clWaitCursor
                    If (Not Me.lisNodeSelection Is Nothing AndAlso Me.lisNodeSelection.Count > 0) Then
                        Dim cemfuDS As cemfuDataSet = Me.ConsumerDataSource
                        ' Tutto quanto sotto tra requisiti
                        For Each guNS As System.Guid In Me.lisNodeSelection
                            Dim rowReq As cemfuDataSet.RequisitoRow = cemfuDS.Requisito.FindByGUID(guNS)
                            If (Not rowReq Is Nothing) Then
                                ' Tipo barre escluso
                                If (If(rowReq.IsTipoNull, "CAP", rowReq.Tipo.ToUpperInvariant) <> "CAP") Then
                                    ' Here the conformity value goes as the third argument,
                                    ' together with applicability 1.
                                    boOk = Not Me.priNewSchedaOrEdit(rowReq, byApp, CType(byCon, Byte)) _
                                                Is Nothing
                                    If (boOk) Then
                                        iTot += 1
                                    End If
                                End If
                            Else
                                ' Impossibile caricare scheda: errore importante.
                                boOk = False
                            End If
                            If (Not boOk) Then
                                Exit For
                            End If
                        Next
                    Else
                        ' Globale, carica la scheda GLOBALE
                        Dim rowSCH As cemfuDataSet.docFTVRSchedaRow = Me.priNewSchedaOrEdit(byApp)
                        If (Not rowSCH Is Nothing) Then
                            ' On the global card, conformity is written through priEditScheda into
                            ' "Conforme" after the card is fetched or created with applicability
                            ' 1. The per-requirement path instead hands the value directly to
                            ' priNewSchedaOrEdit.
                            boOk = Me.priEditScheda(rowSCH, "Conforme", byCon)
                            If (boOk) Then
                                iTot = 1
                            End If
                        Else
                            ' Errore caricamento scheda.
                            boOk = False
                        End If
                    End If
                End Using
                If (boOk) Then
                    If (iTot = 0) Then
                        BaseApp.Current.EventMan.Generate(14110 + iErrorCodeIncrement)
                    ElseIf (iTot = 1) Then
                        BaseApp.Current.EventMan.Generate(14103 + iErrorCodeIncrement, sConf)
                    Else
                        BaseApp.Current.EventMan.Generate(14104 + iErrorCodeIncrement, sConf, iTot, Me.lisNodeSelection.Count)
                    End If
                    BaseApp.Current.EventMan.Display()
                Else
                    iTot = Integer.MinValue
                End If
            End If
        End If
        Return iTot
    End Function
    ''' <summary>
    ''' Cascade-deletes a card: first its hazard and requirement links, then every AR row through
    ''' priDelSchedaAR, and finally the card itself, only if that AR step succeeded. A Nothing or
    ''' already deleted card raises an event and returns False. Exceptions are both logged and
    ''' raised as an event.
    ''' </summary>
    Private Function priDelScheda(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow) As Boolean
        Dim boOk As Boolean = False
        Try
            ' Schede aggiornabile in presenza di almeno una barra aggiunta
            '   o tutte le barre assenti (cancellate)?
            If (Not rowScheda Is Nothing AndAlso rowScheda.RowState <> DataRowState.Deleted) Then
                ' Cancella tutti i legami.
                Dim rows() As cemfuDataSet.relVRSchedaPericoloRow = rowScheda.GetrelVRSchedaPericoloRows
                ' Both link arrays are read while the card is still current, and in each loop rows
                ' already marked Deleted are skipped.
                Dim rowReq() As cemfuDataSet.relVRSchedaRequisitoRow = rowScheda.GetrelVRSchedaRequisitoRows
                If (Not rows Is Nothing AndAlso rows.Length > 0) Then
                    For Each row As cemfuDataSet.relVRSchedaPericoloRow In rows
                        If (row.RowState <> DataRowState.Deleted) Then
                            row.Delete()
                        End If
                    Next
                End If
                If (Not rowReq Is Nothing AndAlso rowReq.Length > 0) Then
                    For Each row As cemfuDataSet.relVRSchedaRequisitoRow In rowReq
                        If (row.RowState <> DataRowState.Deleted) Then
                            row.Delete()
                        End If
                    Next
                End If
                ' If the AR step fails, the link rows deleted above stay deleted while the card
                ' remains, until the dataset changes are rejected.
                Dim rowARs() As cemfuDataSet.docFTVRSchedaARRow = rowScheda.GetdocFTVRSchedaARRows
                If (Not rowARs Is Nothing AndAlso rowARs.Length > 0) Then
                    boOk = priDelSchedaAR(rowARs)
                Else
                    ' Non contiene alcuna barra, RITORNO OK
                    '  ALLARME?
                    boOk = True
                End If
                If (boOk) Then
                    rowScheda.Delete()
                End If
            Else
                ' Non esiste!
                BaseApp.Current.EventMan.Generate(14121 + iErrorCodeIncrement)
            End If
        Catch ex As Exception
            boOk = False
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(14180 + iErrorCodeIncrement, ex)
        End Try
        Return boOk
    End Function

    ''' <summary>
    ''' Array overload: deletes each AR row not yet Deleted through the single-row overload and
    ''' stops at the first failure. An empty or Nothing array raises an event and returns False,
    ''' which is why priDelScheda calls it only with rows present.
    ''' </summary>
    Private Function priDelSchedaAR(ByVal rowsAR() As cemfuDataSet.docFTVRSchedaARRow) As Boolean
        Dim boOk As Boolean = False
        Try
            If (Not rowsAR Is Nothing AndAlso rowsAR.Length > 0) Then
                boOk = True
                For Each rowAR As cemfuDataSet.docFTVRSchedaARRow In rowsAR
                    If (rowAR.RowState <> DataRowState.Deleted) Then
                        ' Cancella prima i legami. 
                        If (Not priDelSchedaAR(rowAR)) Then
                            boOk = False
                            Exit For
                        End If
                    End If
                Next
            Else
                ' Errore , non esiste bairr!
                BaseApp.Current.EventMan.Generate(14221 + iErrorCodeIncrement)
            End If
        Catch ex As Exception
            boOk = False
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(14181 + iErrorCodeIncrement, ex)
        End Try
        Return boOk
    End Function
    ''' <summary>
    ''' Single-row overload: deletes all fields of the AR row, then the row itself; the AR row is
    ''' kept if any field fails. A Nothing or already deleted row raises an event and returns False.
    ''' </summary>
    Private Function priDelSchedaAR(ByVal rowAR As cemfuDataSet.docFTVRSchedaARRow) As Boolean
        Dim boOk As Boolean = False
        Try
            If (Not rowAR Is Nothing AndAlso rowAR.RowState <> DataRowState.Deleted) Then
                ' Cancella prima i legami. 
                Dim rowCampi() As cemfuDataSet.docFTVRSchedaARCampoRow = rowAR.GetdocFTVRSchedaARCampoRows
                ' An AR row with no fields is deleted directly.
                If (Not rowCampi Is Nothing AndAlso rowCampi.Length > 0) Then
                    boOk = priDelSchedaARCampo(rowCampi)
                Else
                    ' Non presenti campi? Esco Ok.
                    boOk = True
                End If
                If (boOk) Then
                    ' Cancella campi.
                    rowAR.Delete()
                End If
            Else
                ' Errore , non esiste bairr!
                BaseApp.Current.EventMan.Generate(14221 + iErrorCodeIncrement)
            End If
        Catch ex As Exception
            boOk = False
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(14280 + iErrorCodeIncrement, ex)
        End Try
        Return boOk
    End Function
    ''' <summary>
    ''' Array overload for fields. An empty or Nothing array returns False with no event, so callers
    ''' check the length first, as the single AR overload does.
    ''' </summary>
    Private Function priDelSchedaARCampo(ByVal rowsCampi() As cemfuDataSet.docFTVRSchedaARCampoRow) As Boolean
        Dim boOk As Boolean = False
        Try
            If (Not rowsCampi Is Nothing AndAlso rowsCampi.Length > 0) Then
                boOk = True
                For Each row As cemfuDataSet.docFTVRSchedaARCampoRow In rowsCampi
                    ' Skipping deleted fields matters: the single overload returns False for a
                    ' field already deleted, and that would stop the loop.
                    If (row.RowState <> DataRowState.Deleted) Then
                        ' Cancella prima i legami. 
                        If (Not priDelSchedaARCampo(row)) Then
                            boOk = False
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            boOk = False
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(14380 + iErrorCodeIncrement, ex)
        End Try
        Return boOk
    End Function
    ''' <summary>
    ''' Deletes every link of one field (picture links, signs, standards, hazards, requirements) and
    ''' then the field. A Nothing or already deleted field returns False with no event.
    ''' </summary>
    Private Function priDelSchedaARCampo(ByVal rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow) As Boolean
        Dim boOk As Boolean = False
        Try
            If (Not rowCampo Is Nothing) Then
                If (rowCampo.RowState <> DataRowState.Deleted) Then
                    Dim cemfuDS As cemfuDataSet = ConsumerDataSource
                    ' Cancella prima i legami. 
                    '  Immagini, norPericolo, Requisto, Normative, Cartelli
                    '  Immagini
                    Dim sFilter As String = String.Format(" GUIDP_RTFField = '{0}' ", rowCampo.GUID.ToString)
                    ' Picture links are found with a column filter rather than a relation
                    ' accessor. Select with only a filter returns current rows, so links deleted
                    ' earlier are not deleted again. BLOB rows behind these links are left in
                    ' place, unlike in priDeletePicture.
                    Dim rowsRel() As relRTFAllegatoRow = cemfuDS.relRTFAllegato.Select(sFilter)
                    If (Not rowsRel Is Nothing AndAlso rowsRel.Length > 0) Then
                        For Each rowRel2Del As relRTFAllegatoRow In rowsRel
                            rowRel2Del.Delete()
                        Next
                    End If
                    '  Elimina legame Cartello 
                    For Each rowX As cemfuDataSet.relARCampoCartelloRow In _
                                            rowCampo.GetrelARCampoCartelloRows()
                        ' All link collections are read through the field row's relation accessors
                        ' while it is still current. For this reason the field itself is deleted
                        ' last.
                        rowX.Delete()
                    Next
                    '  Elimina legame Normativa
                    For Each rowX As cemfuDataSet.relARCampoNormaRow In _
                                            rowCampo.GetrelARCampoNormaRows()
                        rowX.Delete()
                    Next
                    '  Elimina legame Pericoli
                    For Each rowX As cemfuDataSet.relARCampoPericoloRow In _
                                            rowCampo.GetrelARCampoPericoloRows()
                        rowX.Delete()
                    Next
                    '  Elimina legame Requisiti
                    For Each rowX As cemfuDataSet.relARCampoRequisitoRow In _
                                            rowCampo.GetrelARCampoRequisitoRows()
                        rowX.Delete()
                    Next

                    ' Chiude Toolwindowcorrelata
                    Me.ToolWindowARCampo = Nothing
                    ' Cancella campo
                    rowCampo.Delete()
                    ' True only after the field row is deleted; any exception above leaves links
                    ' partly deleted and returns False.
                    boOk = True
                End If
            End If
        Catch ex As Exception
            boOk = False
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.EventMan.Generate(14380 + iErrorCodeIncrement, ex)
        End Try
        Return boOk
    End Function

    ''' <summary>
    ''' Deletes one picture link after asking the user. It returns True whenever the field is
    ''' editable, even if the user answers No or the link was already deleted. False means only a
    ''' read-only field, a Nothing field or an exception.
    ''' </summary>
    Private Function priDeletePicture( _
            ByVal rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, _
            ByVal rowRel As cemfuDataSet.relRTFAllegatoRow) As Boolean
        Dim boRet As Boolean = False
        Try
            If (Not rowARCampo Is Nothing) Then
                If ((If(rowARCampo.IsStatoNull(), String.Empty, rowARCampo.Stato)).StartsWith("RW")) Then
                    ' This confirmation event number is fixed and not offset by
                    ' iErrorCodeIncrement.
                    BaseApp.Current.EventMan.Generate(12073)
                    If (BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes) Then
                        ' Legame
                        If (rowRel.RowState <> DataRowState.Deleted) Then
                            ' The parent BLOB row is read before Delete, because the current
                            ' values needed to reach it cannot be read from a row in Deleted
                            ' state.
                            Dim rowBlob As cemfuDataSet.fraBLOBRow = rowRel.fraBLOBRow
                            rowRel.Delete()
                            ' BLOB?
                            If (Not rowBlob Is Nothing) Then
                                ' Only a BLOB added in this session is removed, and Delete on an
                                ' Added row takes it out of the table. BLOBs already stored stay
                                ' in the dataset.
                                If (rowBlob.RowState = DataRowState.Added) Then
                                    ' Recuperabile
                                    rowBlob.Delete()
                                End If
                            End If
                        End If
                    End If
                    boRet = True
                Else
                    BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, _
                        If(rowARCampo.IsTitoloNull, "<null>", rowARCampo.Titolo))
                End If
            Else
                BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement, "<null>")
            End If
        Catch ex As Exception
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet
    End Function

    Private Sub priViewNode(ByVal nSelectedNode As NodeOrderedRequisito)
        ' Shows the requirement behind the node; a Nothing node clears SelectedRequisito.
        ' CurrentRow must be a RequisitoRow, or CType throws.
        Me.SelectedRequisito = CType(If(Not nSelectedNode Is Nothing, nSelectedNode.CurrentRow, Nothing), cemfuDataSet.RequisitoRow)
    End Sub


#End Region

End Class
