' Draws each row of a tile-view list as a picture or type icon next to its CI and Titolo text, and
' loads missing pictures when the application is idle. RenderItem double-buffers the tile and
' passes the drawing to proDrawTile. proDrawTile takes the picture from a GUID-keyed image cache,
' or from the preview of the row's already-loaded fraBLOB row, or else from an image-list icon
' chosen by the row's Tipo. When a fraBLOB row is not loaded, its GUID is queued in
' NeedLoadingPictures. Setting that property hooks Application.Idle, where one fill loads every
' queued row into the parent's data source and invalidates the list so the tiles are drawn again.
Imports Jallavik.Macchine.Datasets

Namespace UI
Public Class clCartelloTileRenderer
    Inherits BrightIdeasSoftware.AbstractRenderer

#Region " Private members "
    ''' <summary>
    ''' Turns the stored Anteprima bytes of a fraBLOB row into an image.
    ''' </summary>
    Private cBLOB As Framework.Core.clBLOBMan
    Private cParent As Jallavik.Macchine.Forms.UI.grdCartelliDataListView

    Private ilImageListParent As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Pictures keyed by fraBLOB GUID; the Cache setter never stores Nothing in it.
    ''' </summary>
    Private dicCache As Generic.Dictionary(Of Guid, Drawing.Image)
    ''' <summary>
    ''' Image-list indexes keyed by normalised Tipo, including -1 for keys the image list lacks, so
    ''' each key is searched only once.
    ''' </summary>
    Private dicCacheIndex As Generic.Dictionary(Of String, Integer)
    ''' <summary>
    ''' Semicolon-separated GUID strings waiting for a fill; while it is non-empty the Idle handler
    ''' is hooked.
    ''' </summary>
    Private sNeedLoadingPictures As String = String.Empty
    ''' <summary>
    ''' Every GUID ever queued, so a picture whose fraBLOB row stays missing is requested once per
    ''' renderer, not on every repaint.
    ''' </summary>
    Private lstRequestedPictures As New Generic.List(Of Guid)
#End Region
#Region " Properties "
    ''' <summary>
    ''' Resolved on first use, preferring the parent's custom list, then its large list, then its
    ''' small list; while none is set it stays Nothing and is looked up again on the next call.
    ''' </summary>
    Public ReadOnly Property ImageListParent() As System.Windows.Forms.ImageList
        Get
            If Me.ilImageListParent Is Nothing Then
                If Me.cParent.CustomRendererImageList IsNot Nothing Then
                    Me.ilImageListParent = Me.cParent.CustomRendererImageList
                ElseIf Me.cParent.LargeImageList IsNot Nothing Then
                    Me.ilImageListParent = Me.cParent.LargeImageList
                ElseIf Me.cParent.SmallImageList IsNot Nothing Then
                    Me.ilImageListParent = Me.cParent.SmallImageList
                End If
            End If
            Return Me.ilImageListParent
        End Get
    End Property
    ''' <summary>
    ''' An unknown GUID reads as Nothing. Assigning Nothing removes the entry, and the dictionary is
    ''' created by the first non-null store.
    ''' </summary>
    Default Public Property Cache(ByVal gGUID As Guid) As Drawing.Image
        Get
            Dim iReturn As Drawing.Image = Nothing
            If Me.dicCache IsNot Nothing AndAlso Me.dicCache.Count > 0 Then
                If Me.dicCache.TryGetValue(gGUID, iReturn) = False Then
                    iReturn = Nothing
                End If
            End If

            Return iReturn
        End Get
        Protected Set(ByVal iImage As Drawing.Image)
            If Me.dicCache Is Nothing Then
                If iImage IsNot Nothing Then
                    Me.dicCache = New Generic.Dictionary(Of Guid, Drawing.Image)
                    Me.dicCache.Add(gGUID, iImage)
                End If
            ElseIf Me.dicCache.ContainsKey(gGUID) Then
                If iImage Is Nothing Then
                    Me.dicCache.Remove(gGUID)
                Else
                    Me.dicCache.Item(gGUID) = iImage
                End If
            Else
                If iImage IsNot Nothing Then
                    Me.dicCache.Add(gGUID, iImage)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property CacheIndex(ByVal sTipo As String) As Integer
        Get
            Dim iReturn As Integer = -1
            Dim bFail As Boolean = False
            ' Normalises the key so "cap" and "CAP" both become "Cap" and share one entry; a
            ' one-character Tipo is used as it stands.
            If sTipo.Length >= 2 Then
                sTipo = sTipo.Substring(0, 1).ToUpperInvariant() & sTipo.Substring(1).ToLowerInvariant()
            End If
            If Me.dicCacheIndex IsNot Nothing AndAlso Me.dicCacheIndex.Count > 0 Then
                ' Despite its name, bFail ends True on a cache hit, and only then is the stored
                ' index returned; a miss, or an empty or absent dictionary, falls through to the
                ' image-list search.
                If Me.dicCacheIndex.TryGetValue(sTipo, iReturn) = False Then
                    bFail = False
                Else
                    bFail = True
                End If
            End If
            If bFail = False Then
                ' IndexOfKey gives -1 for a missing key, and that -1 is cached like any real
                ' index.
                iReturn = Me.ImageListParent.Images.IndexOfKey(sTipo)
                If Me.dicCacheIndex Is Nothing Then
                    Me.dicCacheIndex = New Generic.Dictionary(Of String, Integer)
                    Me.dicCacheIndex.Add(sTipo, iReturn)
                Else
                    Me.dicCacheIndex.Add(sTipo, iReturn)
                End If
            End If

            Return iReturn
        End Get
    End Property
    Public Property NeedLoadingPictures() As String
        Get
            Return Me.sNeedLoadingPictures
        End Get
        Private Set(ByVal value As String)
            If value <> Me.sNeedLoadingPictures Then
                Me.sNeedLoadingPictures = value
                ' Removing before adding keeps the Idle handler attached at most once, however
                ' often the queue grows; an empty value leaves it detached.
                RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Me.Application_Idle
                If Not String.IsNullOrEmpty(Me.sNeedLoadingPictures) Then
                    AddHandler System.Windows.Forms.Application.Idle, AddressOf Me.Application_Idle
                End If
            End If
        End Set
    End Property
#End Region
#Region " ModelDrawingPrototype "
    ''' <summary>
    ''' Returns True only when the tile was drawn here; views other than Tile and any exception
    ''' during drawing give False.
    ''' </summary>
    Public Overrides Function RenderItem(ByVal e As System.Windows.Forms.DrawListViewItemEventArgs, ByVal g As System.Drawing.Graphics, ByVal itemBounds As System.Drawing.Rectangle, ByVal rowObject As Object) As Boolean
        Dim lgrd As BrightIdeasSoftware.ObjectListView = DirectCast(e.Item.ListView, BrightIdeasSoftware.ObjectListView)
        Dim bDrawed As Boolean = False

        Try
            If lgrd IsNot Nothing AndAlso lgrd.View = Windows.Forms.View.Tile Then
                ' Everything is drawn into a buffer the size of the item and copied to the screen
                ' in one step by Render.
                Using bgc As Drawing.BufferedGraphics = Drawing.BufferedGraphicsManager.Current.Allocate(g, itemBounds)
                ' The highlight is shown for a selected item unless HideSelection is on and the
                ' list has lost focus.
                Dim bIsItemSelected As Boolean = e.Item.Selected And (Not lgrd.HideSelection Or lgrd.Focused)
                g = bgc.Graphics

                If bIsItemSelected Then
                    g.Clear(lgrd.HighlightBackgroundColor())
                Else
                    g.Clear(lgrd.BackColor)
                End If
                g.SmoothingMode = BrightIdeasSoftware.ObjectListView.SmoothingMode
                g.PixelOffsetMode = Drawing.Drawing2D.PixelOffsetMode.HighQuality
                g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                g.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
                g.TextRenderingHint = BrightIdeasSoftware.ObjectListView.TextRenderingHint

                bDrawed = Me.proDrawTile(g, itemBounds, rowObject, lgrd, e.Item)

                bgc.Render()
                End Using
            End If
        Catch ex As Exception
            bDrawed = False
        End Try

        Return bDrawed
    End Function
    ''' <summary>
    ''' Draws only a DataRowView whose Row is a norCartelloRow; any other object returns False and
    ''' nothing is drawn.
    ''' </summary>
    Protected Overridable Function proDrawTile(ByVal g As Drawing.Graphics, ByVal itemBounds As Drawing.Rectangle, ByVal rowObject As Object, ByVal grd As BrightIdeasSoftware.ObjectListView, ByVal item As BrightIdeasSoftware.OLVListItem) As Boolean
        Dim bDrawed As Boolean = False


        If rowObject IsNot Nothing AndAlso TryCast(rowObject, System.Data.DataRowView) IsNot Nothing Then
            Dim rowC As System.Data.DataRow = DirectCast(rowObject, System.Data.DataRowView).Row

            If rowC IsNot Nothing AndAlso TryCast(rowC, cemfuDataSet.norCartelloRow) IsNot Nothing Then
                Dim row As cemfuDataSet.norCartelloRow = DirectCast(rowC, cemfuDataSet.norCartelloRow)

                Dim sTipo As String
                Dim iImage As Drawing.Image
                Dim sText As String
                Dim rTextBound As Drawing.Rectangle

                'get thumb
                sTipo = If(row.IsTipoNull, "CAP", row.Tipo)
                iImage = If(row.IsGUIDF_fraBlobNull, Nothing, Me.Cache(row.GUIDF_fraBlob))

                sText = String.Empty
                rTextBound = itemBounds

                ' The row names a picture that is not cached, so the code checks whether its
                ' fraBLOB row is loaded.
                If iImage Is Nothing AndAlso row.IsGUIDF_fraBlobNull = False Then
                    Dim rBlob As cemfuDataSet.fraBLOBRow = row.fraBLOBRow
                    ' A GUID is appended to the queue, so queueing a and then b gives "a;b".
                    If rBlob Is Nothing AndAlso Not Me.lstRequestedPictures.Contains(row.GUIDF_fraBlob) Then
                        Me.lstRequestedPictures.Add(row.GUIDF_fraBlob)
                        If String.IsNullOrEmpty(Me.NeedLoadingPictures) Then
                            Me.NeedLoadingPictures = row.GUIDF_fraBlob.ToString
                        Else
                            Me.NeedLoadingPictures = Me.NeedLoadingPictures & ";" & row.GUIDF_fraBlob.ToString
                        End If
                    End If

                    ' Once the fill has loaded the row, its preview is converted and cached, and
                    ' later paints skip the conversion.
                    If rBlob IsNot Nothing AndAlso rBlob.IsAnteprimaNull = False Then
                        iImage = Me.cBLOB.ConvertToImage(rBlob.Anteprima)
                    End If

                    If iImage IsNot Nothing Then
                        Me.Cache(row.GUIDF_fraBlob) = iImage
                    End If
                End If

                If iImage IsNot Nothing Then
                    'Draw Thumb
                    Dim rImage As New Drawing.Rectangle(itemBounds.X + 1, itemBounds.Y + 1, itemBounds.Height - 2, itemBounds.Height - 2)
                    g.DrawImage(iImage, rImage)
                    rTextBound = New Drawing.Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
                Else
                    ' With no picture, the Tipo icon is drawn at a fixed 64×64 and the text is
                    ' placed as for a picture; if there is no icon either, the text fills the
                    ' whole tile.
                    Dim iIndex As Integer = Me.CacheIndex(sTipo)
                    If iIndex >= 0 Then
                        Me.ImageListParent.Draw(g, itemBounds.X + 1, itemBounds.Y + 1, 64, 64, iIndex)
                        rTextBound = New Drawing.Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
                    End If
                End If

                'Draw Title
                If row.IsCINull = False Then sText = row.CI
                ' CI goes on the first line and Titolo on the second; if either is null, the other
                ' is shown alone.
                If row.IsTitoloNull = False Then
                    If String.IsNullOrEmpty(sText) Then
                        sText = row.Titolo
                    Else
                        sText = sText & vbCrLf & row.Titolo
                    End If
                End If

                Using sF As New Drawing.StringFormat
                    sF.Trimming = Drawing.StringTrimming.Word
                    sF.Alignment = Drawing.StringAlignment.Near
                    sF.LineAlignment = Drawing.StringAlignment.Near
                    ' Text is drawn top-left in black with the list's font and trimmed at a word
                    ' boundary.
                    g.DrawString(sText, grd.Font, Drawing.Brushes.Black, rTextBound, sF)
                End Using

                bDrawed = True
            End If
        End If

        Return bDrawed
    End Function
    Private Sub Application_Idle(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Unhooking first makes the load run once per request and not on every idle cycle.
        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Me.Application_Idle
        Dim bSuccess As Boolean = False
        Try
            If String.IsNullOrEmpty(Me.NeedLoadingPictures) = False Then
                Dim dobT As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = App.DataObjectFactoryAssistant.Instance("cemfu").DataObjectInstanceCache("fraBLOB")
                If dobT IsNot Nothing Then
                    ' The queued GUID string is passed as the argument of the FillByGUIDList
                    ' command, together with the table names to fill.
                    Dim cmdF As New Jallavik.DataObjects.Library.DataObjectCommand("FillByGUIDList", Me.NeedLoadingPictures, New String() {"fraBLOB", "Statistiche"})
                    ' Rows already in the data source are kept and pending edits are preserved, so
                    ' the fill only adds the requested fraBLOB rows.
                    cmdF.LoadParameters(String.Empty).ClearBeforeFill = False
                    cmdF.LoadParameters(String.Empty).FillLoadOption = System.Data.LoadOption.PreserveChanges
                    dobT.Fill(Me.cParent.BindingSourceDataSource, cmdF)
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
            bSuccess = True
        Catch ex As Exception
            bSuccess = False
        Finally
            ' On success the queue is emptied and the list repainted, so proDrawTile finds the
            ' loaded rows; on failure the handler is hooked again and the load retries on the next
            ' idle.
            If bSuccess Then
                Me.NeedLoadingPictures = String.Empty
                Me.cParent.Invalidate()
            Else
                AddHandler System.Windows.Forms.Application.Idle, AddressOf Me.Application_Idle
            End If
        End Try
    End Sub

#End Region

    Public Sub New(ByRef cParent_new As Jallavik.Macchine.Forms.UI.grdCartelliDataListView)
        Me.cParent = cParent_new
        Me.cBLOB = New Jallavik.Framework.Core.clBLOBMan
    End Sub
End Class
End Namespace
