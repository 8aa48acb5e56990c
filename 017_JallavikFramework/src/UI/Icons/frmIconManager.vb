' Shows the images of the shared icon libraries in a ListView and composes new icon images from
' picked files. Each size menu item clears the list, sets the image list and view for its size,
' and then calls priGeneraIcone to add one item per image. The generate button runs a loop of file
' dialogs. It picks a base image and optional overlay and status images, has
' absIconManager.Current.DrawCompleteResource combine them, and saves the result as PNG until the
' user declines to continue.
Namespace Jallavik.Framework.UI.Icons
Public Class frmIconManager

    Private Sub priGeneraIcone()

        ' Labels always come from the keys of the 16-pixel library. Item i points at image i of
        ' whichever list the current view draws from.
        lisIcone.SmallImageList = absIconManager.Current.IconLibrary16
        Dim i = 0
        For Each nome In lisIcone.SmallImageList.Images.Keys
            ' The label puts the index before the key, for example "3 - save", so a picture can be
            ' matched to its number in code.
            lisIcone.Items.Add(i & " - " & nome, i)
            i = i + 1
        Next

    End Sub

    Private Sub X16ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles X16ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.SmallImageList = absIconManager.Current.IconLibrary16
        lisIcone.View = View.SmallIcon
        priGeneraIcone()
    End Sub

    Private Sub X24ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles X24ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.LargeImageList = absIconManager.Current.IconLibrary24
        lisIcone.View = View.LargeIcon
        priGeneraIcone()
    End Sub

    Private Sub X32ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles X32ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.LargeImageList = absIconManager.Current.IconLibrary32
        lisIcone.View = View.LargeIcon
        priGeneraIcone()
    End Sub

    Private Sub X48ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles X48ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.LargeImageList = absIconManager.Current.IconLibrary48
        lisIcone.View = View.LargeIcon
        priGeneraIcone()
    End Sub

    Private Sub X64ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles X64ToolStripMenuItem.Click
        lisIcone.Items.Clear()
        lisIcone.LargeImageList = absIconManager.Current.IconLibrary64
        ' Tile view needs a wide tile, so the 64-pixel image has room for its text beside it.
        lisIcone.TileSize = New Size(256, 64)
        lisIcone.View = View.Tile
        priGeneraIcone()
    End Sub


    Private Sub buIconeGenera_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buIconeGenera.Click

        ' These names keep their value across loop passes, so each dialog opens on the file picked
        ' in the previous round.
        Dim sPath As String = String.Empty
        Dim sBaseName As String = sPath
        Dim sOverlayName As String = sPath
        Dim sStatusName As String = sPath

        Dim bRepeat As Boolean = False

        diaOpen.Filter = "Formato PNG (*.PNG)|*.PNG|Tutti i file (*.*)|*.*"
        diaSave.Filter = diaOpen.Filter

        Do
            diaOpen.InitialDirectory = "P:\ICONS\Axialis packs"
            diaOpen.FileName = sPath
            diaOpen.Title = "(1) - Seleziona l'immagine base"
            ' If the base image is cancelled, nothing is built and the loop goes straight to the
            ' continue prompt.
            If diaOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sPath = diaOpen.FileName
                Dim imgBase As Image = Image.FromFile(sPath)
                Dim imgOverlay As Image = Nothing
                Dim imgStatus As Image = Nothing

                diaOpen.InitialDirectory = "P:\ICONS\Axialis packs\PureFlat2013Toolbar-Basic-1.0.001\png_overlays_32bpp_alpha"

                diaOpen.Title = "(2) - Seleziona la maschera (opzionale)"
                diaOpen.FileName = sOverlayName
                ' Overlay and status are optional. Cancelling leaves them Nothing, and they are
                ' passed that way to DrawCompleteResource.
                If diaOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sOverlayName = diaOpen.FileName
                    imgOverlay = Image.FromFile(sOverlayName)
                End If

                diaOpen.Title = "(3) - Seleziona l'immagine per lo stato (opzionale)"
                diaOpen.FileName = sStatusName
                If diaOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sStatusName = diaOpen.FileName
                    imgStatus = Image.FromFile(sStatusName)
                End If

                Dim targetimage As Image = absIconManager.Current.DrawCompleteResource(imgBase, imgOverlay, imgStatus)

                diaSave.InitialDirectory = "P:\NET\Jallavik Macchine\Jallavik Macchine\Jallavik.Macchine.Icons\Resources\ICO\CEM"

                ' The suggested save name is "s" followed by the width, for example "s32" for a
                ' 32-pixel result.
                diaSave.FileName = "s" & targetimage.Width
                diaSave.Title = "(4) - Seleziona dove salvare l'immagine finale"
                If diaSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    targetimage.Save(diaSave.FileName, Global.System.Drawing.Imaging.ImageFormat.Png)
                End If

                ' Image.FromFile keeps the source files open until disposed, so every image is
                ' released before the next round.
                targetimage.Dispose()
                imgBase.Dispose()
                If imgOverlay IsNot Nothing Then imgOverlay.Dispose()
                If imgStatus IsNot Nothing Then imgStatus.Dispose()

            End If
            bRepeat = (MessageBox.Show("Vuoi continuare?", "Conferma", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes)
        Loop While bRepeat

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
