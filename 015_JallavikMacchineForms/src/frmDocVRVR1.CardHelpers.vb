' Loads the norms, cards and risk-assessment rows that a risk-assessment document shows, and
' attaches pictures to risk-assessment fields, either stored in the dataset or uploaded to file
' sharing. Everything reads and writes the shared ConsumerDataSource. The sync events set the load
' order: eBeforeSync creates the join view, eSync chooses the key and child tables, and eAfterSync
' selects the VR rows, fills the view, loads the norms, builds the report manager and finally
' accepts all changes. When SyncMode is not FOREGROUND the AR tables are left out of the sync and
' are loaded later, card by card, through priLoadRequisitoSchedeAR.
#Region " Imports "

Imports System.ComponentModel
Imports System.IO
Imports System.Text

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Exceptions
Imports Jallavik.DataObjects.Library.Interfaces

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Users

Imports Jallavik.Macchine.Core.Files.Sharing

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
Imports Jallavik.Macchine.Core.WinManager.Forms

Imports Jallavik.Macchine.Core.WinManager.Interfaces

Imports WinForms = System.Windows.Forms

#End Region

''' <summary>
''' Contiene il DOC del VR1.
''' </summary>
Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements Jallavik.Framework.UI.Menu.ISupportsEditExtended,
               IWinManagerReferenceWindow,
               IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " Datasources Helper "

#End Region

#Region " Private Consts "

#End Region

#Region " Private Variables "

#End Region

#Region " Controls "


#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Fills the norms, requirements and statistics into the dataset in two passes. The first pass
    ''' loads the norm of VR1. The second pass loads every distinct norm referenced by
    ''' relARCampoNorma. Returns False when no document or VR1 is selected, or when a load throws;
    ''' returns True when VR1 has no norm, because nothing needs loading.
    ''' </summary>
    Private Function priLoadNorme() As Boolean

        Dim bIsOk As Boolean = False

        Try
            ' Both rows are set by eAfterSync before this method runs, so calling it earlier
            ' leaves the dataset untouched.
            If (Not SelectedDocument Is Nothing) AndAlso
               (Not SelectedVR1 Is Nothing) Then

                ' A null norm becomes Guid.Empty, which sends the method to the Else branch below.
                Dim guidNorma As Guid = If(SelectedVR1.IsGUID_NormaNull, Guid.Empty, SelectedVR1.GUID_Norma)
                Dim mydsReport As cemfuDataSet = ConsumerDataSource

                If guidNorma <> Guid.Empty Then
                    Dim GruppoTematico As String = String.Empty

                    ' The same data object serves both passes; only the command changes between
                    ' them.
                    Dim doNorme As IDataObject(Of DataSet) = factory.Create(Of DataSet)("Norma")

                    Using c1 As New DataObjectCommand("FillNorma", guidNorma, "Norma", "Requisito", "Statistiche")

                        ' Creo un comando per il caricamento delle norme e dei requisiti.
                        If Tipo <> "VX1" Then
                            ' Il parametro GruppoTematico viene passato soltanto se il Tipo è diverso da VX1 e 
                            ' la norma è una di quelle che hanno definito la Raccolta (es. Macchinario, Sollevamento).
                            Select Case guidNorma
                                ' GruppoTematico is filled only for the four norms looked up by
                                ' these keys. For any other norm it stays empty, and the first
                                ' pass applies an empty FiltroRaccolte.
                                Case BaseApp.Current.GlobalGUID("2006/42/CE"),
                                     BaseApp.Current.GlobalGUID("2006/42/EC"),
                                     BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230"),
                                     BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230")

                                    GruppoTematico = If(SelectedVR1.IsGruppoTematicoNull, String.Empty, SelectedVR1.GruppoTematico)

                            End Select
                        End If

                        ' Item means the key value is the single norm GUID passed to the command.
                        c1.KeyType = enKeyType.Item

                        ' Set even when GruppoTematico is empty, unlike the second pass, which
                        ' sets these keys only for a non-empty group.
                        c1.LoadParameters("Requisito").Configuration("FiltroRaccolte") = GruppoTematico
                        c1.LoadParameters("Requisito").Configuration("Raccolte") = "RACCOLTE"

                        ' Il Fill aggiorna mydsReport al completamento
                        doNorme.Fill(mydsReport, c1)
                    End Using

                    ' The first Fill populates relARCampoNorma, so the second pass depends on the
                    ' first having run.
                    If mydsReport.relARCampoNorma.Count > 0 Then
                        ' Controlla innanzitutto quali norme richiedono l'associazione e fa una seconda scansione
                        ' delle stesse per oltrepassare il limite massimo di 2100 parametri della query passati nella
                        ' fase di LOAD

                        Dim alNorme As New List(Of Guid)(mydsReport.relARCampoNorma.Count)
                        Dim sbNorme As StringBuilder = Nothing

                        For Each relARCampoNorma As cemfuDataSet.relARCampoNormaRow In mydsReport.relARCampoNorma
                            ' Removes duplicates so each norm is requested once. For example, five
                            ' field links to two norms give a list of two GUIDs.
                            If Not alNorme.Contains(relARCampoNorma.GUID_Norma) Then
                                alNorme.Add(relARCampoNorma.GUID_Norma)
                            End If
                        Next

                        ' Reuses the guidNorma variable declared above, so after the loop it holds
                        ' the last norm in the list instead of VR1's norm.
                        For Each guidNorma In alNorme

                            ' Computes the group at most once, for the first matching norm. Once
                            ' GruppoTematico is non-empty the condition stays false.
                            If String.IsNullOrEmpty(GruppoTematico) AndAlso
                                    Tipo <> "VX1" AndAlso
                                    (guidNorma = BaseApp.Current.GlobalGUID("2006/42/CE") Or
                                    guidNorma = BaseApp.Current.GlobalGUID("2006/42/EC") Or
                                    guidNorma = BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230") Or
                                    guidNorma = BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230")) Then

                                GruppoTematico = If(SelectedVR1.IsGruppoTematicoNull, String.Empty, SelectedVR1.GruppoTematico)

                            End If

                            ' Builds the semicolon list that enKeyType.ItemList expects. For
                            ' example, three norms give "g1;g2;g3", with two separators.
                            If sbNorme Is Nothing Then
                                sbNorme = New StringBuilder(guidNorma.ToString)
                            Else
                                sbNorme.Append(";")
                                sbNorme.Append(guidNorma.ToString)
                            End If

                        Next

                        ' sbNorme is still Nothing only when the list is empty, which cannot
                        ' happen inside the Count > 0 branch.
                        If Not sbNorme Is Nothing Then
                            Using c2 As New DataObjectCommand("FillNorma", sbNorme.ToString, "Norma", "Requisito", "Statistiche")

                                ' Without this, the second Fill could clear the rows loaded by the
                                ' first pass.
                                c2.LoadParameters(String.Empty).ClearBeforeFill = False
                                c2.KeyType = enKeyType.ItemList

                                ' Il Fill aggiorna mydsReport al completamento
                                If Not String.IsNullOrEmpty(GruppoTematico) Then
                                    c2.LoadParameters("Requisito").Configuration("FiltroRaccolte") = GruppoTematico
                                    c2.LoadParameters("Requisito").Configuration("Raccolte") = "RACCOLTE"
                                End If

                                doNorme.Fill(mydsReport, c2)
                            End Using
                        End If
                    End If

                    ' Reached after both passes succeed. Any exception skips it and ends in the
                    ' Catch block below.
                    bIsOk = True

                Else
                    ' Il documento ha solo VR1, la tabella relVRNorma ed il Requisito
                    ' Il Requisito viene caricato in un certo modo all'interno dei documenti in editing e deve essere
                    ' la GUI a vedere come riempire il DataSet. Il requisito è stato inserito nel dataset
                    ' all'apertura del DOC

                    bIsOk = True

                End If
            End If
        Catch ex As Exception
            ' Failures are only logged; eAfterSync ignores the return value.
            bIsOk = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bIsOk

    End Function

    ''' <summary>
    ''' Shortcut that reads only the rows already in memory.
    ''' </summary>
    Private Function priLoadRequisitoSchede(rowRequisito As cemfuDataSet.RequisitoRow) As Tuple(Of cemfuDataSet.relVRSchedaRequisitoRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow())

        Return priLoadRequisitoSchede(rowRequisito, False)

    End Function

    ''' <summary>
    ''' Returns a tuple with the requirement's card relations, their cards and those cards' AR rows.
    ''' Each AR row is taken from in-memory relations, unless the background fallback loads it. The
    ''' whole result is Nothing when the requirement has no relations, and Item2 or Item3 is Nothing
    ''' when no card or AR row is found.
    ''' </summary>
    Private Function priLoadRequisitoSchede(rowRequisito As cemfuDataSet.RequisitoRow, boLoadFromDB As Boolean) As Tuple(Of cemfuDataSet.relVRSchedaRequisitoRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow())

        Dim lResult As Tuple(Of cemfuDataSet.relVRSchedaRequisitoRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow()) = Nothing

        Try
            ' Uses the in-memory relation on the typed dataset; no database call happens here.
            Dim rowRelSchedaReq() As cemfuDataSet.relVRSchedaRequisitoRow = rowRequisito.GetrelVRSchedaRequisitoRows

            If rowRelSchedaReq IsNot Nothing AndAlso
               rowRelSchedaReq.Length > 0 Then

                ' Carica le schede e le relative schede AR
                Dim lSchede As List(Of cemfuDataSet.docFTVRSchedaRow) = Nothing
                Dim lSchedeAR As List(Of cemfuDataSet.docFTVRSchedaARRow) = Nothing

                Dim aSchede As cemfuDataSet.docFTVRSchedaRow() = Nothing
                Dim aSchedeAR As cemfuDataSet.docFTVRSchedaARRow() = Nothing

                ' There is no de-duplication: a card reached through two relations appears twice
                ' in lSchede, and its AR rows appear twice as well.
                For Each rowRelSchedaRequisito As cemfuDataSet.relVRSchedaRequisitoRow In rowRelSchedaReq

                    Dim rowScheda As cemfuDataSet.docFTVRSchedaRow = rowRelSchedaRequisito.docFTVRSchedaRow

                    ' A relation whose card row is not in the dataset is skipped, but it still
                    ' counts in Item1.
                    If rowScheda IsNot Nothing Then
                        If lSchede Is Nothing Then
                            lSchede = New List(Of cemfuDataSet.docFTVRSchedaRow) From {rowScheda}
                        Else
                            lSchede.Add(rowScheda)
                        End If

                        ' Ottiene le schede AR della scheda corrente e, se il dbo.relVRSchedaRequisito è collegato a
                        ' più di una scheda AR, aggiunge l'elemento riletto a quello esistente
                        Dim rowSchedeAR() As cemfuDataSet.docFTVRSchedaARRow = rowScheda.GetdocFTVRSchedaARRows

                        ' The AR rows of all cards are merged into one flat list, in card order.
                        If rowSchedeAR IsNot Nothing AndAlso
                            rowSchedeAR.Length > 0 Then
                            If lSchedeAR Is Nothing Then
                                lSchedeAR = New List(Of cemfuDataSet.docFTVRSchedaARRow)(rowSchedeAR)
                            Else
                                lSchedeAR.AddRange(rowSchedeAR)
                            End If
                        End If

                    End If
                Next

                ' Converte gli elenchi in array
                aSchede = If(lSchede Is Nothing, Nothing, lSchede.ToArray)
                ' Nothing rather than an empty array, so callers must test for Nothing.
                aSchedeAR = If(lSchedeAR Is Nothing, Nothing, lSchedeAR.ToArray)

                ' Carica le schede AR e i campi se il parametro SyncMode è BACKGROUND e se le schede AR non sono state
                ' caricate nello standard Sync Mode. Questa procedura causa una diminuzione delle prestazioni quando il
                ' DOC viene caricato in Background
                If SyncMode = "BACKGROUND" AndAlso
                   aSchedeAR Is Nothing AndAlso
                   aSchede IsNot Nothing Then

                    ' The wait cursor stays for the whole database round trip and is restored when
                    ' the Using block ends.
                    Using New clWaitCursor
                        aSchedeAR = priLoadRequisitoSchedeAR(aSchede)
                    End Using

                End If

                ' Item1 is the raw relation array, including relations whose card was missing.
                lResult = New Tuple(Of cemfuDataSet.relVRSchedaRequisitoRow(), cemfuDataSet.docFTVRSchedaRow(), cemfuDataSet.docFTVRSchedaARRow())(rowRelSchedaReq, aSchede, aSchedeAR)

            ElseIf boLoadFromDB Then
                ' Runs only when no relations exist and a database load was asked for; it repeats
                ' the in-memory lookup with the flag off, so it cannot recurse further.
                lResult = priLoadRequisitoSchede(rowRequisito, False)
            End If

        Catch ex As Exception
            ' The exception is logged. Callers see only Nothing.
            lResult = Nothing
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return lResult

    End Function

#End Region

End Class

''' <summary>
''' The card helpers that both risk-assessment windows use (see frmDocVR.vb).
''' </summary>
Partial Public Class frmDocVR

#Region " Private Methods "

    ''' <summary>
    ''' Loads the AR rows and fields for the given cards into ConsumerDataSource, then collects
    ''' those cards' AR rows from memory. It returns Nothing for a null or empty input, when nothing
    ''' is found, or on an exception. Both window classes share it because it is Protected on the
    ''' base form.
    ''' </summary>
    Protected Function priLoadRequisitoSchedeAR(rowSchede() As cemfuDataSet.docFTVRSchedaRow) As cemfuDataSet.docFTVRSchedaARRow()

        Dim aResult As cemfuDataSet.docFTVRSchedaARRow() = Nothing

        Try
            If rowSchede IsNot Nothing AndAlso
               rowSchede.Length > 0 Then
                ' Builds the parent key list, for example two cards give "g1;g2".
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
                        .KeyValue = sbGUIDs.ToString
                        ' Parent makes the data object load the child rows of the listed cards
                        ' rather than the rows with those keys.
                        .KeyType = enKeyType.Parent
                    End With

                    ' BackGroundARFillCommand is shared form state; each call overwrites its
                    ' KeyValue and KeyType before filling.
                    BackGroundARDataObject.Fill(ConsumerDataSource, BackGroundARFillCommand)

                    ' Crea l'array risultante di schede AR
                    ' Ottiene le schede AR della scheda corrente e, se il dbo.relVRSchedaRequisito è collegato a
                    ' più di una scheda AR, aggiunge l'elemento riletto a quello esistente
                    Dim lSchedeAR As List(Of cemfuDataSet.docFTVRSchedaARRow) = Nothing

                    ' Reads the freshly filled relations, so the result depends on the Fill above
                    ' having merged rows into ConsumerDataSource.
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
    ''' Shows the open dialog, preset to sFileName when given, and returns the chosen image, or
    ''' Nothing when the dialog is cancelled or the size check fails. sFileName is ByRef: on return
    ''' it holds the chosen path, or an empty string after a cancel.
    ''' </summary>
    Protected Function priChoosePictureFromFile(ByRef sFileName As String) As Image

        Dim imaResult As Image = Nothing

        If Not String.IsNullOrEmpty(sFileName) Then
            diaOpen.FileName = sFileName
        End If

        ' Any result other than OK, such as Cancel, empties the name and takes the error branch at
        ' the end.
        If diaOpen.ShowDialog() = WinForms.DialogResult.OK Then
            sFileName = diaOpen.FileName
        Else
            sFileName = String.Empty
        End If

        ' Controllo sulla dimensione delle immagini da caricare

        If Not String.IsNullOrEmpty(sFileName) Then

            ' PictureMaxSizeByte selects one of three cases: 0 forbids pictures, a positive value
            ' is a byte limit, and a negative value means no limit.
            Dim longFileMaxValue As Integer = PictureMaxSizeByte
            Dim boIsMaxValueOK As Boolean = True

            ' The error code is offset by iErrorCodeIncrement, so each window raises its own code.
            If longFileMaxValue = 0 Then
                ' Se non consentita caricare l'immagine, Genera errore ed annulla caricamento
                Framework.App.BaseApp.Current.EventMan.Generate(14301 + iErrorCodeIncrement)
                boIsMaxValueOK = False

            ElseIf longFileMaxValue > 0 Then
                ' Controlliamo che la dimensione massima sia rispettata
                Dim longFileSelected As Long = My.Computer _
                                        .FileSystem _
                                        .GetFileInfo(sFileName) _
                                        .Length

                ' Example: with a limit of 500000 and a file of 600000 bytes, the event receives
                ' "500000" and "600000", and Nothing is returned.
                If longFileSelected > longFileMaxValue Then
                    ' La dimensione del file supera la dimensione massima consentita. Annulla caricamento
                    Framework.App.BaseApp.Current.EventMan.Generate(14302 + iErrorCodeIncrement, CStr(longFileMaxValue), CStr(longFileSelected))
                    boIsMaxValueOK = False
                End If

            End If

            ' A negative limit skips both checks and reaches this with boIsMaxValueOK still True.
            If boIsMaxValueOK Then
                ' Carica l'immagine solo se non ci sono problemi legati alla dimensione
                imaResult = Blob.ConvertToImage(sFileName, True)
            End If

        Else
            ' Raised both on a cancelled dialog and when the dialog returns an empty name.
            Framework.App.BaseApp.Current.EventMan.Generate(14304 + iErrorCodeIncrement)
        End If

        Return imaResult

    End Function

    ''' <summary>
    ''' Stores imaSource as a JPEG in a new fraBLOB row and links it to the AR field through
    ''' relRTFAllegato. The rows are only added to ConsumerDataSource; saving to the database
    ''' happens elsewhere. imaSource is modified in place by the rotation, and both return paths
    ''' give True.
    ''' </summary>
    Protected Function priSavePictureToDB(rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, sFileName As String, imaReportPreview As Image, imaSource As Image) As Boolean

        Dim boResult As Boolean = False

        Dim pMydsReport As cemfuDataSet = ConsumerDataSource

        ' Landscape images are turned to portrait so that they fit the portrait page ratio below.
        If imaSource.Width > imaSource.Height Then
            imaSource.RotateFlip(RotateFlipType.Rotate90FlipNone)
        End If

        Dim pImageStandard As clImageStandard = clImageStandard.A4

        ' Imposta l'altezza generica che verrà sovrascritta da quella reale
        Dim pImageWidth As Integer = imaSource.Width
        ' The height follows the standard's ratio. For example, a 800-pixel width with a standard
        ' whose height is 1.5 times its width gives 1200. The Double result is rounded to an
        ' Integer on assignment.
        Dim pImageHeight As Integer = (CDbl(pImageWidth) * CDbl(pImageStandard.Height)) / CDbl(pImageStandard.Width)

        ' Letterboxes the image onto a fixed canvas, with white as the fill colour.
        Dim imaOriginal As Image = Blob.ResizeFixedSize(imaSource, pImageWidth, pImageHeight, Color.White)

        ' The new picture goes after the ones already attached to this field, for example third
        ' when two exist.
        Dim iOrdineRel As Integer = ImagesCountForGuid(rowARCampo.GUID) + 1

        ' Legge la descrizione breve di default dal nome del file
        Dim strDSDefault As String = priGetDefaultPictureDS(sFileName, iOrdineRel)

        ' LastCRC32 is read right after ConvertToByte, so it refers to these bytes; another Blob
        ' conversion in between would change it.
        Dim pDataContent As Byte() = Blob.ConvertToByte(imaOriginal, System.Drawing.Imaging.ImageFormat.Jpeg)
        Dim pDataCRC32 As String = Blob.LastCRC32
        ' Only the resized copy is disposed; imaSource and imaReportPreview remain owned by the
        ' caller.
        imaOriginal.Dispose()

        Dim rowFraBLOB As cemfuDataSet.fraBLOBRow = Nothing
        Dim pIDBlob As Guid = Guid.Empty

        ' Crea un nuovo BLOB soltanto scenario in cui viene caricato localmente su database e inserisce
        ' i dati all'interno delle tabelle dbo.fraBLOB e dbo.relRTFAllegato
        If rowFraBLOB Is Nothing Then

            ' Read before the BLOB row is created and stored in Note when it is not empty.
            Dim strPictureFileInfo As String = priGetFileInfoXML(sFileName)
            pIDBlob = Guid.NewGuid()

            ' A fresh GUID each time, so saving the same file twice creates two BLOB rows.
            rowFraBLOB = pMydsReport.fraBLOB.NewfraBLOBRow()
            rowFraBLOB.GUID = pIDBlob
            rowFraBLOB.CI = pDataCRC32
            rowFraBLOB.Tipo = pImageStandard.Type
            rowFraBLOB.SYS = False

            ' The description stays null on the BLOB; the readable caption goes on the relation
            ' row instead.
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

        ' The pair of field GUID and BLOB GUID is the relation key; an existing pair is left
        ' unchanged and still counts as success.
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
    ''' Queues an asynchronous upload of sFileName and returns whether the queueing succeeded, not
    ''' whether the upload succeeded. The relRTFAllegato row is added only later, in the completion
    ''' handler, with no BLOB key. imaReportPreview is not used here.
    ''' </summary>
    Protected Function priUploadPictureToFileSharing(rowARCampo As cemfuDataSet.docFTVRSchedaARCampoRow, sFileName As String, imaReportPreview As Image) As Boolean

        Dim boResult As Boolean = False

        ' Without upload rights, nothing is queued and False is returned.
        If FSProfile.CanUpload Then
            ' Carica l'attachment sul file sharing
            Dim pMydsReport As cemfuDataSet = ConsumerDataSource
            ' Order and caption are computed now and captured by the handler, not recomputed when
            ' the upload completes.
            Dim iOrdineRel As Integer = ImagesCountForGuid(rowARCampo.GUID) + 1
            Dim strDSDefault As String = priGetDefaultPictureDS(sFileName, iOrdineRel)
            ' Identifies this transfer to the traffic display; the handler reports the GUID from
            ' the completion arguments instead.
            Dim guidTransaction As Guid = Guid.NewGuid

            ' Il file viene caricato tramite l'utility definita nel FSProfile
            Dim eHandler As EventHandler(Of TaskCompletedEventArgs) = Sub(sender As Object, e As TaskCompletedEventArgs)
                                                                          ' Carica il file su File Sharing e memorizza nel DS
                                                                          If e.Succeeded Then
                                                                              ' Crea un nuovo BLOB soltanto scenario in cui viene caricato su File Sharing. Inserisce
                                                                              ' soltanto una riga nella dbo.relRTFAllegato con parametro GUID_fraBLOB Nothing.
                                                                              Dim rowFraBLOB As cemfuDataSet.fraBLOBRow = Nothing

                                                                              ' The lookup key uses an empty BLOB reference, so a
                                                                              ' field can have only one file-sharing relation; a
                                                                              ' second completed upload for the same field adds
                                                                              ' nothing.
                                                                              If rowFraBLOB Is Nothing Then

                                                                                  ' Crea la relazione nella dbo.relRTFAllegato se non esiste già.
                                                                                  Dim rowRel As cemfuDataSet.relRTFAllegatoRow = pMydsReport.relRTFAllegato.FindByGUIDP_RTFFieldGUID_fraBLOB(rowARCampo.GUID, Nothing)

                                                                                  If rowRel Is Nothing Then
                                                                                      rowRel = pMydsReport.relRTFAllegato.NewrelRTFAllegatoRow()
                                                                                      rowRel.GUIDP_RTFField = rowARCampo.GUID

                                                                                      ' A null GUID_fraBLOB marks the attachment as stored
                                                                                      ' on file sharing rather than in fraBLOB.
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
                                                                          clFileSharingConnectionManager.Traffic.CounterDown(Me)
                                                                          ' The counter goes down on both success and failure,
                                                                          ' balancing the CounterUp done when the upload was
                                                                          ' queued.
                                                                          clFileSharingConnectionManager.Traffic.ShowUpload(e.GUID)

                                                                      End Sub

            ' Called by the profile when it needs credentials during the upload.
            Dim FSProfileAddHandler As EventHandler(Of CredentialsRequiredEventArgs) = AddressOf FSProfile_CredentialsRequired

            ' Both handlers are passed to the profile, which calls them as the transfer proceeds.
            boResult = FSProfile.AppendUpload(guidTransaction, sFileName,
                                              FSProfileAddHandler, eHandler)

            ' The counter goes up only when the upload was really queued, so it stays paired with
            ' the CounterDown in the handler.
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
    ''' Builds a caption from the localized text for "Figura", the order and the file name without
    ''' its extension. For example, order 3 and C:\img\Pippo.JPG give "&lt;Figura&gt; 3: Pippo". Any
    ''' exception yields an empty string, which callers treat as "no caption".
    ''' </summary>
    Protected Function priGetDefaultPictureDS(sFileName As String, iOrdineRel As Integer) As String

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
    ''' Picks the default signature in priority order: VR1's Firma, then VR2's, then the current
    ''' user's Firma field. If that field is missing, the user's ToString is used. An empty Firma on
    ''' VR1 still wins, because only null is skipped.
    ''' </summary>
    Protected Function priGetDefaultFirma() As String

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
                ' Falls back to the user's text only when the field object is Nothing, not when it
                ' is empty.
                sResult = If(objFirma Is Nothing, clUtente.CurrentUser.ToString(), objFirma.ToString().Trim)
            End If

        Catch ex As Exception
            sResult = String.Empty
        End Try

        Return sResult

    End Function

    ''' <summary>
    ''' Same priority as priGetDefaultFirma for Mansione. The last step reads the current user
    ''' without a null check, so a missing user throws and yields an empty string through the Catch
    ''' block.
    ''' </summary>
    Protected Function priGetDefaultMansione() As String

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
    Protected Function priGetFileInfoXML(sFileName As String) As String
        Return priGetFileInfoXML(sFileName, Nothing)
    End Function

    ''' <summary>
    ''' Describes the file as a string from Blob.FileStats. When e is given, the file-sharing URL,
    ''' GUID, relative URL and upload time are added. Returns an empty string for an empty name or
    ''' on error.
    ''' </summary>
    Protected Function priGetFileInfoXML(sFileName As String, e As TaskCompletedEventArgs) As String

        Dim strResult As String = String.Empty

        Try
            If Not String.IsNullOrEmpty(sFileName) Then
                ' FileStats is shared state on Blob: SetFileInfo resets it to this file before the
                ' extra rows are added and the string is written.
                Blob.FileStats.SetFileInfo(sFileName)
                If e IsNot Nothing Then
                    ' Rows are added only for completed uploads, so the database-stored BLOB's
                    ' Note has no FS entries.
                    Blob.FileStats.Stats.AddStatsRow("FS.URL", "File Sharing: URL", e.AbsoluteURL)
                    Blob.FileStats.Stats.AddStatsRow("FS.GUID", "File Sharing: GUID", e.GUID.ToString)
                    Blob.FileStats.Stats.AddStatsRow("FS.RelativeURL", "File Sharing: Relative URL", e.RelativeURL)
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

#End Region
End Class

Partial Public Class frmDocVRVR1


#Region " Event Handlers "

    ''' <summary>
    ''' Drops the tool-window references when the dock state changes.
    ''' </summary>
    Private Sub frmDocVRVR1_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
        ToolWindowARCampo = Nothing
        ToolWindowDocumentDebugger = Nothing
    End Sub

    ''' <summary>
    ''' Creates the join view table before the sync, so that eAfterSync can fill it from the loaded
    ''' docFTVR rows.
    ''' </summary>
    Private Sub frmDocVRVR1_eBeforeSync(sender As Object, e As CancelEventArgs) Handles Me.eBeforeSync
        cDsHelper.CreateJoinDataTable(DOCFTVR_VIEW, ConsumerDataSource.Tables("docFTVR"), DOCFTVR_VIEW_FIELDS)
    End Sub

    ''' <summary>
    ''' Sets what the sync loads. When a VR2 GUID is passed, the key becomes the list "VR1;VR2", so
    ''' both rows are loaded together.
    ''' </summary>
    Private Sub frmDocVRVR1_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eSync

        Dim objVR2GUID As Object = ExtraParameters("VR2.GUID")

        If objVR2GUID IsNot Nothing Then
            e.Command.KeyValue = Parameters.ObjectGUID.ToString() & ";" & objVR2GUID.ToString()
            e.Command.KeyType = enKeyType.ItemList
        End If

        ' These tables are loaded in both sync modes.
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("docFTEsterno")
        e.Command.ChildTables.Add("Requisito")
        e.Command.ChildTables.Add("docFTVRScheda")
        e.Command.ChildTables.Add("relVRSchedaPericolo")
        e.Command.ChildTables.Add("relVRSchedaRequisito")

        ' Only FOREGROUND loads the AR tables now; other modes leave them to
        ' priLoadRequisitoSchedeAR, called from priLoadRequisitoSchede when a requirement's AR
        ' rows are needed.
        If SyncMode = "FOREGROUND" Then
            e.Command.ChildTables.Add("docFTVRSchedaAR")
            e.Command.ChildTables.Add("docFTVRSchedaARCampo")
            e.Command.ChildTables.Add("relARCampoCartello")
            e.Command.ChildTables.Add("relARCampoNorma")
            e.Command.ChildTables.Add("relARCampoPericolo")
            e.Command.ChildTables.Add("relARCampoRequisito")
            e.Command.ChildTables.Add("norCartello")
            e.Command.ChildTables.Add("norPericolo")
            e.Command.ChildTables.Add("relRTFAllegato")
            e.Command.ChildTables.Add("fraBLOB")
            ' Set on fraBLOB's own load parameters, which exist only after the table was added
            ' above.
            e.Command.LoadParameters("fraBLOB").Configuration("Lite") = "LITE"
        End If

        e.Command.ChildTables.Add("ReportHeaderViewer")

    End Sub

    ''' <summary>
    ''' Runs after the data has loaded. The order matters: the VR rows are selected before the view,
    ''' document and norms that depend on them, and AcceptChanges comes last. Exceptions are only
    ''' logged, so a failure part way leaves the later steps undone.
    ''' </summary>
    Private Sub frmDocVRVR1_eAfterSync(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync

        Try
            Dim mydsReport As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
            Dim objVR2GUID As Object = ExtraParameters("VR2.GUID")

            ' Parameters.ObjectGUID is the VR1 key also used in eSync.
            SelectedVR1 = mydsReport.docFTVR.FindByGUID(Parameters.ObjectGUID)

            If objVR2GUID IsNot Nothing Then
                SelectedVR2 = mydsReport.docFTVR.FindByGUID(CType(objVR2GUID, Guid))
            End If

            ' Fills the view table created in eBeforeSync.
            cDsHelper.InsertJoinIntoDataTable(ConsumerDataSource.Tables(DOCFTVR_VIEW), mydsReport.docFTVR, DOCFTVR_VIEW_FIELDS)

            ' priLoadNorme needs both SelectedVR1 and SelectedDocument, so it must come after this
            ' line.
            SelectedDocument = If(SelectedVR1 Is Nothing, Nothing, SelectedVR1.FascicoloTecnicoRow)

            priLoadNorme()

            ' The report key joins the table and the type, for example "<DataMemberTable>.<Tipo>".
            ' The language is the lowercased localisation, or "it" when none is set.
            MyBase.ReportManager = New clReportMan(String.Format("{0}.{1}", DataMemberTable, Tipo),
                                                   If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
            AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

            ' The error codes again add iErrorCodeIncrement to the two base codes.
            ReportManager.InitAutorizzazioni(14034, 14035, AutorizzazioneUtente, 14034 + iErrorCodeIncrement, 14035 + iErrorCodeIncrement)

            ' Marks every loaded row, including those added by priLoadNorme, as unchanged, so none
            ' of them counts as a user edit.
            mydsReport.AcceptChanges()

        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as eAfterSync, plus the tree header setup, tree reload and counter refresh. It
    ''' has no Handles clause, so nothing wires it to the event in this code.
    ''' </summary>
    <Obsolete("Use OpenDOC defined in WinManager")>
    Private Sub frmDocVRVR1_eAfterSync_Legacy(sender As Object, e As FactoryConsumerCancelEventArgs)

        Try
            Dim mydsReport As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
            Dim objVR2GUID As Object = ExtraParameters("VR2.GUID")

            SelectedVR1 = mydsReport.docFTVR.FindByGUID(Parameters.ObjectGUID)

            Dim tupleHeader As Tuple(Of String, String)

            If objVR2GUID IsNot Nothing Then
                SelectedVR2 = mydsReport.docFTVR.FindByGUID(CType(objVR2GUID, Guid))
            End If

            cDsHelper.InsertJoinIntoDataTable(ConsumerDataSource.Tables(DOCFTVR_VIEW), mydsReport.docFTVR, DOCFTVR_VIEW_FIELDS)

            SelectedDocument = If(SelectedVR1 Is Nothing, Nothing, SelectedVR1.FascicoloTecnicoRow)

            priLoadNorme()

            MyBase.ReportManager = New clReportMan(String.Format("{0}.{1}", DataMemberTable, Tipo),
                                                   If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
            AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

            ReportManager.InitAutorizzazioni(14034, 14035, AutorizzazioneUtente, 14034 + iErrorCodeIncrement, 14035 + iErrorCodeIncrement)

            mydsReport.AcceptChanges()

            ' Item1 is the second column header and Item2 is the property name for the extra data
            ' column.
            tupleHeader = priGetTreeSecondHeader()
            tvStruttura.ColumnSecondHeader = tupleHeader.Item1
            tvStruttura.ColumnMoreDataPropertyName = tupleHeader.Item2
            tvStruttura.ReloadTree(SelectedVR1)

            priViewCounter()

        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

#End Region

End Class
