Imports Jallavik.Macchine.Datasets
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.Files.Toolkit
Imports Jallavik.Macchine.Core.Files
Imports Jallavik.Macchine.Core.Files.Sharing
Partial Public Class frmDocCartello
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

#Region " Common Event Handlers "

    ' Handler generico che deve essere richiesto dai DataObject
    ' BOM capaci di gestire BLOB di tipo replace.
    ' In ingresso viene fatto pervenire un filename che in sostanza
    ' indica il fileName vissuto dalla applicazione stante il punto di vista
    ' dell'utente.

    Private Sub priUploadBlob(ByVal rowBLOB As cemfuDataSet.fraBLOBRow, _
                              ByVal localFile As String, _
                              ByVal rowElemento As clNodoCartello _
                             )

        Dim cfileUploadOutcome As FileUploadOutcome
        Dim rowNodoCartello As cemfuDataSet.norCartelloRow

        ' When this check fails nothing is locked, counted or queued, and the row and the file
        ' stay unchanged.
        If Me.BlobManager.IsConvertibleToBLOB(5242880, rowBLOB.Tipo, localFile) Then

            ' Se il file si trova all'interno di un DB, allora
            ' viene aggiunto al DS di cache in tempi successivi.
            cfileUploadOutcome = New FileUploadOutcome(rowBLOB.GUID, localFile)
            If rowElemento IsNot Nothing Then rowNodoCartello = rowElemento.Row
            ' The element stays locked while the upload is pending. The completion handler
            ' releases it first, on success and on failure alike.
            If rowElemento IsNot Nothing Then rowElemento.IsLocked = True
            ' The handler is attached before the request is queued, so a completion cannot be
            ' missed.
            AddHandler cfileUploadOutcome.TaskCompleted, _
                          Sub(ByVal sender As Object, ByVal e As TaskCompletedEventArgs)

                              Dim tempImage As Image
                              Dim anteprima As Image

                              If rowElemento IsNot Nothing Then rowElemento.IsLocked = False

                              ' Indica fine accodamento task.
                              clFileSharingConnectionManager.Traffic.CounterDown(Me)
                              clFileSharingConnectionManager.Traffic.ShowUpload(e.GUID)


                              If e.ErrorException Is Nothing Then

                                  tempImage = Nothing
                                  anteprima = Nothing

                                  ' L'elemento grafico è memorizzato
                                  ' come immagine.
                                  rowBLOB.Tipo = "CAR"

                                  ' Inserisco le informazioni necessarie a gestire
                                  ' l'indicizzazione del repository.
                                  rowBLOB.Note = Me.priGetFileInfoXML(e.LocalFile, e)

                                  ' Lo stato "Pending" è selezionato per resettare
                                  ' l'eventuale settaggio dell'oggetto da una Undo.
                                  rowBLOB.SetOggettoNull()

                                  ' Controllo sulla presenza della riga nella cache corrente.
                                  Dim cCache As cemfuDataSet.VirtualCacheRow
                                  ' An existing cache row for this GUID is updated in place, so
                                  ' the cache never holds two rows for one GUID.
                                  cCache = Me.ConsumerDataSet.VirtualCache.FindByGUID(rowBLOB.GUID)
                                  If cCache IsNot Nothing Then
                                      ' Aggiornamento della riga associata al media descriptor
                                      cCache.Oggetto = Me.BlobManager.ConvertToByte(e.LocalFile)
                                  Else
                                      ' Creazione di una nuova riga associata al media descriptor.
                                      cCache = Me.ConsumerDataSet.VirtualCache.NewVirtualCacheRow
                                      cCache.GUID = rowBLOB.GUID
                                      cCache.Oggetto = Me.BlobManager.ConvertToByte(e.LocalFile)
                                      Me.ConsumerDataSet.VirtualCache.AddVirtualCacheRow(cCache)
                                  End If

                                  ' Aggiornamento del CRC
                                  rowBLOB.CI = Me.BlobManager.LastCRC32

                                  ' Aggiornamento del contenitore immagine utilizzato per visualizzare
                                  ' l'immagine del cartello.
                                  Try
                                      ' If the file cannot be loaded as an image, the error is
                                      ' swallowed and tempImage stays Nothing.
                                      tempImage = Image.FromFile(e.LocalFile)
                                  Catch ex As Exception

                                  End Try

                                  anteprima = Me.priGetPreviewFromPicture(tempImage, False)
                                  ' The preview is stored only when the image loaded. Otherwise
                                  ' the earlier Anteprima value is kept.
                                  If Not tempImage Is Nothing Then
                                      rowBLOB.Anteprima = Me.BlobManager.ConvertToByte(anteprima, Imaging.ImageFormat.Jpeg)
                                  End If
                                  If anteprima IsNot Nothing Then anteprima.Dispose()
                                  If tempImage IsNot Nothing Then tempImage.Dispose()

                              Else

                                  ' Rollback
                                  DirectCast(rowBLOB, System.Data.DataRow).Delete()
                                  ' Clearing the node's GUIDF_fraBlob afterwards keeps the node
                                  ' from pointing at the deleted attachment row.
                                  rowBLOB = Nothing
                                  If rowNodoCartello IsNot Nothing Then rowNodoCartello.SetGUIDF_fraBlobNull()
                                  BaseApp.Current.EventMan.Display()

                              End If

                              ' Aggiornamento del contenuto visuale dello schematico.
                              If Me.SelectedCartello Is rowNodoCartello Then
                                  ' The display is refreshed only when the completed upload
                                  ' belongs to the currently selected sign.
                                  OnSelectedBLOBChanged()
                              End If

                          End Sub

            ' Indica inizio accodamento task
            clFileSharingConnectionManager.Traffic.CounterUp(Me)

            ' The request is queued last, after the handler and the counter are in place.
            Call Me.priEnqueueRequest(cfileUploadOutcome)

        End If

    End Sub

    ''' <summary>
    ''' Stores downloaded bytes in the virtual cache, keyed by the task GUID. Errors are reported
    ''' here, not rethrown.
    ''' </summary>
    Private Sub onTaskCompletedDownloadProgramma(ByVal sender As Object, ByVal e As TaskCompletedEventArgs)

        Dim currentBLOB As cemfuDataSet.fraBLOBRow

        Try

            ' Indica fine accodamento task.
            clFileSharingConnectionManager.Traffic.CounterDown(Me)
            clFileSharingConnectionManager.Traffic.ShowDownload(e.GUID)


            If e.ErrorException Is Nothing Then

                ' Trasferimento dei dati sul DS relativo alla Cache virtuale.
                Dim cDS As cemfuDataSet
                cDS = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
                Dim cCache As cemfuDataSet.VirtualCacheRow
                cCache = cDS.VirtualCache.FindByGUID(e.GUID)
                If cCache Is Nothing Then
                    cCache = cDS.VirtualCache.NewVirtualCacheRow()
                    cCache.GUID = e.GUID
                End If
                cCache.Oggetto = Me.BlobManager.ConvertToByte(e.LocalFile)
                ' New rows are still detached and are added exactly once. Rows found by GUID are
                ' already in the table.
                If cCache.RowState = DataRowState.Detached Then cDS.VirtualCache.AddVirtualCacheRow(cCache)

            Else

                BaseApp.Current.EventMan.Display()

            End If

            If Me.SelectedBLOB IsNot Nothing AndAlso Me.SelectedBLOB.GUID = e.GUID Then currentBLOB = Me.SelectedBLOB
            If currentBLOB Is Me.SelectedBLOB Then Me.OnSelectedBLOBChanged()

        Catch ex As Exception

            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()

        End Try

    End Sub

#End Region

End Class
