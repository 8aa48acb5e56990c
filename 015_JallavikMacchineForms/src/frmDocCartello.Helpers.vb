' The completion handlers of the sign window's file-sharing upload and download. priObjectUpload and priObjectDownload
' (frmDocCartello.NodesAndBlobs.vb) hand them to the file-sharing queue. They work like
' the upload completion of the other-version frmDocCartello.BOM.vb (left out of the build) and the download completion
' of the AS window (frmDocAS.Selection.vb).
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Datasets

Partial Public Class frmDocCartello

    ''' <summary>
    ''' An uploaded sign keeps its file in the repository: the row records the file info and the
    ''' repository address, the local copy goes to the cache and the preview is rebuilt. A failed upload
    ''' removes the attachment from the sign. The node is unlocked either way.
    ''' </summary>
    Private Sub priObjectUploadComplete(ByVal sender As Object, ByVal e As TaskCompletedEventArgs, ByVal rowBLOB As cemfuDataSet.fraBLOBRow, ByVal rowCartello As cemfuDataSet.norCartelloRow, ByVal nNodo As clNodoCartello)
        Try
            If nNodo IsNot Nothing Then nNodo.IsLocked = False

            clFileSharingConnectionManager.Traffic.CounterDown(Me)
            clFileSharingConnectionManager.Traffic.ShowUpload(e.GUID)

            If e.ErrorException Is Nothing Then
                rowBLOB.Tipo = "CAR"
                rowBLOB.Note = Me.priGetFileInfoXML(e.LocalFile, e)
                ' The object lives in the repository, not in the row.
                rowBLOB.SetOggettoNull()

                Dim dsCartello As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
                Dim rowCache As cemfuDataSet.VirtualCacheRow = dsCartello.VirtualCache.FindByGUID(rowBLOB.GUID)
                If rowCache Is Nothing Then
                    rowCache = dsCartello.VirtualCache.NewVirtualCacheRow
                    rowCache.GUID = rowBLOB.GUID
                    rowCache.Oggetto = Me.BlobManager.ConvertToByte(e.LocalFile)
                    dsCartello.VirtualCache.AddVirtualCacheRow(rowCache)
                Else
                    rowCache.Oggetto = Me.BlobManager.ConvertToByte(e.LocalFile)
                End If
                rowBLOB.CI = Me.BlobManager.LastCRC32

                Dim imaFile As Image = Nothing
                Try
                    imaFile = Image.FromFile(e.LocalFile)
                Catch ex As Exception
                    imaFile = Nothing
                End Try
                If imaFile IsNot Nothing Then
                    Dim imaPreview As Image = Me.priGetPreviewFromPicture(imaFile, False)
                    If imaPreview IsNot Nothing Then rowBLOB.Anteprima = Me.BlobManager.ConvertToByte(imaPreview, Imaging.ImageFormat.Jpeg)
                End If
            Else
                ' Rollback
                rowBLOB.Delete()
                If rowCartello IsNot Nothing Then rowCartello.SetGUIDF_fraBlobNull()
                BaseApp.Current.EventMan.Display()
            End If

            If Me.SelectedCartello Is rowCartello Then Me.OnSelectedBLOBChanged()
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        End Try
    End Sub

    ''' <summary>
    ''' A downloaded sign goes to the cache of the repository objects and is opened; a failed download
    ''' shows its message.
    ''' </summary>
    Private Sub priObjectDownloadComplete(ByVal sender As Object, ByVal e As TaskCompletedEventArgs, ByVal rowBLOB As cemfuDataSet.fraBLOBRow)
        Try
            clFileSharingConnectionManager.Traffic.CounterDown(Me)
            clFileSharingConnectionManager.Traffic.ShowDownload(e.GUID)

            If e.ErrorException Is Nothing Then
                Dim dsCartello As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
                Dim rowCache As cemfuDataSet.VirtualCacheRow = dsCartello.VirtualCache.FindByGUID(e.GUID)
                If rowCache Is Nothing Then
                    rowCache = dsCartello.VirtualCache.NewVirtualCacheRow
                    rowCache.GUID = e.GUID
                    rowCache.Oggetto = Me.BlobManager.ConvertToByte(e.LocalFile)
                    dsCartello.VirtualCache.AddVirtualCacheRow(rowCache)
                Else
                    rowCache.Oggetto = Me.BlobManager.ConvertToByte(e.LocalFile)
                End If
                BaseApp.OpenURL(e.LocalFile)
            Else
                BaseApp.Current.EventMan.Display()
            End If
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        End Try
    End Sub

End Class
