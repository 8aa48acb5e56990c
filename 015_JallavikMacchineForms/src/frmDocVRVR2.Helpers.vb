' The picture, signature and background-load helpers of the VR2 window. frmDocVRVR2 calls them (adding a picture to a
' card field, the card's default signature and role, the AR cards of a hazard in BACKGROUND mode) and the first commit
' holds them only in its sibling frmDocVRVR1 (frmDocVRVR1.8.vb), whose data and fields this window shares; written here
' from those, with VR1's message codes (its CK1 offset does not apply to VR2).
Imports System.ComponentModel
Imports System.IO
Imports System.Text

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Users

Imports Jallavik.Macchine.Core.Files.Sharing

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.WinManager.Forms

Imports WinForms = System.Windows.Forms

Partial Public Class frmDocVRVR2

    ''' <summary>
    ''' Loads AR cards and fields for all given schede in one fill keyed by parent, then
    ''' collects them through the relations. Returns Nothing if none are found or an exception
    ''' is logged.
    ''' </summary>
    Private Function priLoadPericoloSchedeAR(rowSchede() As cemfuDataSet.docFTVRSchedaRow) As cemfuDataSet.docFTVRSchedaARRow()

        Dim aResult As cemfuDataSet.docFTVRSchedaARRow() = Nothing

        Try
            If rowSchede IsNot Nothing AndAlso
               rowSchede.Length > 0 Then
                Dim sbGUIDs As StringBuilder = Nothing

                For Each rowScheda As cemfuDataSet.docFTVRSchedaRow In rowSchede
                    If sbGUIDs Is Nothing Then
                        sbGUIDs = New StringBuilder(rowScheda.GUID.ToString)
                    Else
                        sbGUIDs.Append(";")
                        sbGUIDs.Append(rowScheda.GUID.ToString)
                    End If
                Next

                If sbGUIDs IsNot Nothing Then

                    ' Carica le schede AR e i campi
                    With BackGroundARFillCommand
                        ' This changes the shared BackGroundARFillCommand. KeyValue stays set
                        ' to this scheda list until the next call.
                        .KeyValue = sbGUIDs.ToString
                        .KeyType = enKeyType.Parent
                    End With

                    BackGroundARDataObject.Fill(ConsumerDataSource, BackGroundARFillCommand)

                    ' Crea l'array risultante di schede AR
                    ' Ottiene le schede AR della scheda corrente e, se il dbo.relVRSchedaPericolo è collegato a
                    ' più di una scheda AR, aggiunge l'elemento riletto a quello esistente
                    Dim lSchedeAR As List(Of cemfuDataSet.docFTVRSchedaARRow) = Nothing

                    For Each rowScheda As cemfuDataSet.docFTVRSchedaRow In rowSchede

                        Dim rowSchedeAR() As cemfuDataSet.docFTVRSchedaARRow = rowScheda.GetdocFTVRSchedaARRows
                        If rowSchedeAR IsNot Nothing AndAlso
                           rowSchedeAR.Length > 0 Then
                            If lSchedeAR Is Nothing Then
                                lSchedeAR = New List(Of cemfuDataSet.docFTVRSchedaARRow)(rowSchedeAR)
                            Else
                                lSchedeAR.AddRange(rowSchedeAR)
                            End If
                        End If

                    Next

                    ' Converte gli elenchi in array
                    aResult = If(lSchedeAR Is Nothing, Nothing, lSchedeAR.ToArray)

                End If
            End If
        Catch ex As Exception
            aResult = Nothing
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return aResult

    End Function

    ''' <summary>
    ''' sFileName is both input and output. On input it is the dialog's initial file, and on
    ''' return it is the chosen path, or empty if the dialog was cancelled. The result is
    ''' Nothing when the dialog is cancelled, loading is blocked, or the file is too large.
    ''' </summary>
    Private Function priChoosePictureFromFile(ByRef sFileName As String) As Image

        Dim imaResult As Image = Nothing

        If Not String.IsNullOrEmpty(sFileName) Then
            diaOpen.FileName = sFileName
        End If

        If diaOpen.ShowDialog() = WinForms.DialogResult.OK Then
            sFileName = diaOpen.FileName
        Else
            sFileName = String.Empty
        End If

        ' Controllo sulla dimensione delle immagini da caricare

        If Not String.IsNullOrEmpty(sFileName) Then

            ' PictureMaxSizeByte works as follows: 0 blocks picture loading, a negative value
            ' skips the size check, and a positive value is the limit in bytes. For example, a
            ' limit of 500000 with a 600000-byte file raises 14302 with "500000" and "600000".
            Dim longFileMaxValue As Integer = PictureMaxSizeByte
            Dim boIsMaxValueOK As Boolean = True

            If longFileMaxValue = 0 Then
                ' Se non consentita caricare l'immagine, Genera errore ed annulla caricamento
                Framework.App.BaseApp.Current.EventMan.Generate(14301)
                boIsMaxValueOK = False

            ElseIf longFileMaxValue > 0 Then
                ' Controlliamo che la dimensione massima sia rispettata
                Dim longFileSelected As Long = My.Computer _
                                        .FileSystem _
                                        .GetFileInfo(sFileName) _
                                        .Length

                If longFileSelected > longFileMaxValue Then
                    ' La dimensione del file supera la dimensione massima consentita. Annulla caricamento
                    Framework.App.BaseApp.Current.EventMan.Generate(14302, CStr(longFileMaxValue), CStr(longFileSelected))
                    boIsMaxValueOK = False
                End If

            End If

            If boIsMaxValueOK Then
                ' Carica l'immagine solo se non ci sono problemi legati alla dimensione
                imaResult = Blob.ConvertToImage(sFileName, True)
            End If

        Else
            ' Cancelling the dialog also raises an event (14304 plus the offset).
            Framework.App.BaseApp.Current.EventMan.Generate(14304)
        End If

        Return imaResult

    End Function

    ''' <summary>
    ''' Always returns True once the rows have been added. Exceptions are not caught here.
    ''' </summary>
    Private Function priSavePictureToDB(rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, sFileName As String, imaReportPreview As Image, imaSource As Image) As Boolean

        Dim boResult As Boolean = False

        Dim pMydsReport As cemfuDataSet = ConsumerDataSource

        ' Landscape images are rotated to portrait in place, so the caller's imaSource is also
        ' changed.
        If imaSource.Width > imaSource.Height Then
            imaSource.RotateFlip(RotateFlipType.Rotate90FlipNone)
        End If

        Dim pImageStandard As clImageStandard = clImageStandard.A4

        ' Imposta l'altezza generica che verrà sovrascritta da quella reale
        Dim pImageWidth As Integer = imaSource.Width
        ' The height follows the standard's aspect ratio for the current width. For example,
        ' with a 210×297 ratio, a 1000-pixel-wide image gets 1000 × 297 / 210 = 1414.29, which
        ' is stored as 1414.
        Dim pImageHeight As Integer = (CDbl(pImageWidth) * CDbl(pImageStandard.Height)) / CDbl(pImageStandard.Width)

        Dim imaOriginal As Image = Blob.ResizeFixedSize(imaSource, pImageWidth, pImageHeight, Color.White)

        ' Ordine is one past the field's current image count. For example, two existing images
        ' give 3, which also numbers the default description.
        Dim iOrdineRel As Integer = ImagesCountForGuid(rowARCampo.GUID) + 1

        ' Legge la descrizione breve di default dal nome del file
        Dim strDSDefault As String = priGetDefaultPictureDS(sFileName, iOrdineRel)

        Dim pDataContent As Byte() = Blob.ConvertToByte(imaOriginal, System.Drawing.Imaging.ImageFormat.Jpeg)
        ' This is read right after converting pDataContent and before the preview is converted
        ' below, so CI follows the stored content. Keep this order.
        Dim pDataCRC32 As String = Blob.LastCRC32

        ' rowFraBLOB starts as Nothing, so this method always adds a new fraBLOB row with a
        ' fresh GUID.
        Dim rowFraBLOB As cemfuDataSet.fraBLOBRow = Nothing
        Dim pIDBlob As Guid = Guid.Empty

        ' Crea un nuovo BLOB soltanto scenario in cui viene caricato localmente su database e inserisce
        ' i dati all'interno delle tabelle dbo.fraBLOB e dbo.relRTFAllegato
        If rowFraBLOB Is Nothing Then

            Dim strPictureFileInfo As String = priGetFileInfoXML(sFileName)
            ' Each save gets a new blob GUID, so attaching the same file twice stores it
            ' twice.
            pIDBlob = Guid.NewGuid()

            rowFraBLOB = pMydsReport.fraBLOB.NewfraBLOBRow()
            rowFraBLOB.GUID = pIDBlob
            rowFraBLOB.CI = pDataCRC32
            rowFraBLOB.Tipo = pImageStandard.Type
            rowFraBLOB.SYS = False

            ' The blob keeps no description. The default text goes on the relRTFAllegato row
            ' instead.
            rowFraBLOB.SetDSNull()

            rowFraBLOB.Anteprima = Blob.ConvertToByte(imaReportPreview, Imaging.ImageFormat.Jpeg)
            rowFraBLOB.Oggetto = pDataContent

            If Not String.IsNullOrEmpty(strPictureFileInfo) Then
                rowFraBLOB.Note = strPictureFileInfo
            End If

            pMydsReport.fraBLOB.AddfraBLOBRow(rowFraBLOB)
        Else
            pIDBlob = rowFraBLOB.GUID
        End If

        ' Crea la relazione se non esiste già.
        Dim rowRel As cemfuDataSet.relRTFAllegatoRow = pMydsReport.relRTFAllegato.FindByGUIDP_RTFFieldGUID_fraBLOB(rowARCampo.GUID, pIDBlob)

        If rowRel Is Nothing Then
            rowRel = pMydsReport.relRTFAllegato.NewrelRTFAllegatoRow()
            rowRel.GUIDP_RTFField = rowARCampo.GUID
            rowRel.GUID_fraBLOB = pIDBlob
            rowRel.Ordine = iOrdineRel

            If Not String.IsNullOrEmpty(strDSDefault) Then
                rowRel.DS = strDSDefault
            End If

            pMydsReport.relRTFAllegato.AddrelRTFAllegatoRow(rowRel)

            boResult = True

        Else
            ' La relazione esiste già
            boResult = True
        End If

        Return boResult

    End Function

    ''' <summary>
    ''' Returns whether the upload was queued, not whether it finished. The relRTFAllegato row
    ''' is added only in the completion callback, if it succeeds.
    ''' </summary>
    Private Function priUploadPictureToFileSharing(rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, sFileName As String, imaReportPreview As Image) As Boolean

        Dim boResult As Boolean = False

        If FSProfile.CanUpload Then
            ' Carica l'attachment sul file sharing
            Dim pMydsReport As cemfuDataSet = ConsumerDataSource
            ' iOrdineRel and strDSDefault are computed when the upload is queued, not when the
            ' callback runs.
            Dim iOrdineRel As Integer = ImagesCountForGuid(rowARCampo.GUID) + 1
            Dim strDSDefault As String = priGetDefaultPictureDS(sFileName, iOrdineRel)
            Dim guidTransaction As Guid = Guid.NewGuid

            ' Il file viene caricato tramite l'utility definita nel FSProfile
            Dim eHandler As EventHandler(Of TaskCompletedEventArgs) = Sub(sender As Object, e As TaskCompletedEventArgs)
                                                                          ' Carica il file su File Sharing e memorizza nel DS
                                                                          If e.Succeeded Then
                                                                              ' Crea un nuovo BLOB soltanto scenario in cui viene caricato su File Sharing. Inserisce
                                                                              ' soltanto una riga nella dbo.relRTFAllegato con parametro GUID_fraBLOB Nothing.
                                                                              Dim rowFraBLOB As cemfuDataSet.fraBLOBRow = Nothing

                                                                              If rowFraBLOB Is Nothing Then

                                                                                  ' Crea la relazione nella dbo.relRTFAllegato se non esiste già.
                                                                                  Dim rowRel As cemfuDataSet.relRTFAllegatoRow = pMydsReport.relRTFAllegato.FindByGUIDP_RTFFieldGUID_fraBLOB(rowARCampo.GUID, Nothing)

                                                                                  If rowRel Is Nothing Then
                                                                                      rowRel = pMydsReport.relRTFAllegato.NewrelRTFAllegatoRow()
                                                                                      rowRel.GUIDP_RTFField = rowARCampo.GUID

                                                                                      ' File-sharing attachments have no fraBLOB row. The
                                                                                      ' file's location is kept only in the XML stored in
                                                                                      ' Note.
                                                                                      rowRel.SetGUID_fraBLOBNull()

                                                                                      rowRel.Ordine = iOrdineRel

                                                                                      If Not String.IsNullOrEmpty(strDSDefault) Then
                                                                                          rowRel.DS = strDSDefault
                                                                                      End If

                                                                                      ' Salva le informazioni del file caricato
                                                                                      Dim strPictureFileInfo As String = priGetFileInfoXML(sFileName, e)

                                                                                      If Not String.IsNullOrEmpty(strPictureFileInfo) Then
                                                                                          rowRel.Note = strPictureFileInfo
                                                                                      End If

                                                                                      pMydsReport.relRTFAllegato.AddrelRTFAllegatoRow(rowRel)
                                                                                  End If

                                                                              End If

                                                                          Else
                                                                              ' L'errore 9916 indica che l'upload non è andato a buon fine
                                                                              Framework.App.BaseApp.Current.EventMan.Generate(9916, e.Message)
                                                                          End If

                                                                          ' Gestisce la fine della transazione su File Sharing
                                                                          clFileSharingConnectionManager.Traffic.CounterUp(Me)
                                                                          clFileSharingConnectionManager.Traffic.ShowUpload(e.GUID)

                                                                      End Sub

            Dim FSProfileAddHandler As EventHandler(Of CredentialsRequiredEventArgs) = AddressOf FSProfile_CredentialsRequired

            boResult = FSProfile.AppendUpload(guidTransaction, sFileName,
                                              FSProfileAddHandler, eHandler)

            ' Traffic is updated only when AppendUpload accepted the transaction.
            If boResult Then
                clFileSharingConnectionManager.Traffic.CounterUp(Me)
                clFileSharingConnectionManager.Traffic.ShowUpload(guidTransaction)
            End If

        Else
            ' L'errore 9915 indica che l'utente non può caricare il file su File Sharing perché non possiede le credenziali di caricamento
            Framework.App.BaseApp.Current.EventMan.Generate(9915, FSProfile.CI)
        End If

        Return boResult

    End Function

    ''' <summary>
    ''' Builds a text such as "Figura 3: Pippo" from the localized "Figura" label, the order and
    ''' the file name. On exception it returns empty, and callers then leave DS unset.
    ''' </summary>
    Private Function priGetDefaultPictureDS(sFileName As String, iOrdineRel As Integer) As String

        ' Legge la descrizione breve di default dal nome del file
        Dim pResult As String = String.Empty

        Try
            ' Solo il nome file (ad es. Pippo.JPG)
            Dim strFileName As String = Path.GetFileNameWithoutExtension(sFileName)
            pResult = String.Format("{0} {1}: {2}", BaseApp.GetString("Figura"), iOrdineRel, strFileName)

        Catch ex As Exception
            pResult = String.Empty
        End Try

        Return pResult

    End Function

    ''' <summary>
    ''' The signature comes from VR1, then VR2, then the current user's Firma field, then the
    ''' user's ToString. It is empty when there is no current user.
    ''' </summary>
    Private Function priGetDefaultFirma() As String

        Dim sResult As String = String.Empty

        Try

            If SelectedVR1 IsNot Nothing AndAlso
                Not SelectedVR1.IsFirmaNull Then         ' Dalla tabella dbo.VR (VR1)
                sResult = SelectedVR1.Firma.Trim

            ElseIf SelectedVR2 IsNot Nothing AndAlso
                    Not SelectedVR2.IsFirmaNull Then     ' Dalla tabella dbo.VR (VR2)
                sResult = SelectedVR2.Firma.Trim

            ElseIf clUtente.CurrentUser IsNot Nothing Then
                Dim objFirma As Object = clUtente.CurrentUser.Campi("Firma") ' Dalla tabella dbo.Utente (Utente corrente)
                sResult = If(objFirma Is Nothing, clUtente.CurrentUser.ToString(), objFirma.ToString().Trim)
            End If

        Catch ex As Exception
            sResult = String.Empty
        End Try

        Return sResult

    End Function

    ''' <summary>
    ''' Falls back from VR1 to VR2 to the current user's Mansione field. There is no fallback to
    ''' the user's name.
    ''' </summary>
    Private Function priGetDefaultMansione() As String

        Dim sResult As String = String.Empty

        Try

            If SelectedVR1 IsNot Nothing AndAlso
                Not SelectedVR1.IsMansioneNull Then         ' Dalla tabella dbo.VR (VR1)
                sResult = SelectedVR1.Mansione.Trim

            ElseIf SelectedVR2 IsNot Nothing AndAlso
                    Not SelectedVR2.IsMansioneNull Then     ' Dalla tabella dbo.VR (VR2)
                sResult = SelectedVR2.Mansione.Trim

            Else
                Dim objMansione As Object = clUtente.CurrentUser.Campi("Mansione") ' Dalla tabella dbo.Utente (Utente corrente)
                sResult = If(objMansione Is Nothing, String.Empty, objMansione.ToString().Trim)
            End If

        Catch ex As Exception
            sResult = String.Empty
        End Try

        Return sResult

    End Function

    ''' <summary>
    ''' Produce una stringa che rappresenta un XML.
    ''' </summary>
    ''' <param name="sFileName">Nome del file da analizzare</param>
    ''' <returns>XML in formato stringa</returns>
    Private Function priGetFileInfoXML(sFileName As String) As String
        Return priGetFileInfoXML(sFileName, Nothing)
    End Function

    Private Function priGetFileInfoXML(sFileName As String, e As TaskCompletedEventArgs) As String

        Dim strResult As String = String.Empty

        Try
            If Not String.IsNullOrEmpty(sFileName) Then
                ' Blob.FileStats is shared state. SetFileInfo must come before the extra rows,
                ' and WriteString must come after them, or the XML mixes in data from another
                ' file.
                Blob.FileStats.SetFileInfo(sFileName)
                If e IsNot Nothing Then
                    Blob.FileStats.Stats.AddStatsRow("FS.URL", "File Sharing: URL", e.AbsoluteURL)
                    Blob.FileStats.Stats.AddStatsRow("FS.GUID", "File Sharing: GUID", e.GUID.ToString)
                    Blob.FileStats.Stats.AddStatsRow("FS.RelativeURL", "File Sharing: Relative URL", e.RelativeURL)
                    ' Now.ToString uses the current culture's date format.
                    Blob.FileStats.Stats.AddStatsRow("FS.UploadDate", "File Sharing: Upload Date", Now.ToString)
                End If
                strResult = Blob.FileStats.WriteString
            End If
        Catch ex As Exception
            strResult = String.Empty
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return strResult

    End Function

End Class
