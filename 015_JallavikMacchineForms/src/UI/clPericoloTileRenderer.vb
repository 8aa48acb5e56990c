' Draws each hazard row of a grdPericoliDataListView as a tile, with an icon chosen by the row's
' Tipo on the left and its CI and Titolo text beside it. RenderItem sets up a double buffer and
' the drawing quality, then hands the drawing to proDrawTile, which looks up the icon index
' through CacheIndex. CacheIndex and ImageListParent both fill on first use and keep their values
' afterwards, so the parent grid's image lists must be set before the first tile is painted.
Namespace UI
    Public Class clPericoloTileRenderer
        Inherits BrightIdeasSoftware.AbstractRenderer

        ''' <summary>
        ''' Owning grid, and the source of the image lists used for icons.
        ''' </summary>
        Private cParent As grdPericoliDataListView
        Private ilImageListParent As ImageList
        ''' <summary>
        ''' Maps a normalized Tipo key to its image index, including -1 for keys missing from the
        ''' image list, so each key is searched for only once.
        ''' </summary>
        Private dicCacheIndex As Dictionary(Of String, Integer)

#Region " PROPS "

        Public ReadOnly Property ImageListParent As ImageList
            Get
                ' Takes the first non-null of the custom, large and small lists on first read, and
                ' keeps it even if the grid's lists change later.
                If ilImageListParent Is Nothing Then
                    If cParent.CustomRendererImageList IsNot Nothing Then
                        ilImageListParent = cParent.CustomRendererImageList
                    ElseIf cParent.LargeImageList IsNot Nothing Then
                        ilImageListParent = cParent.LargeImageList
                    ElseIf cParent.SmallImageList IsNot Nothing Then
                        ilImageListParent = cParent.SmallImageList
                    End If
                End If
                Return ilImageListParent
            End Get
        End Property

        ''' <summary>
        ''' Returns the image index for a type key, or -1 if the image list has no image with that
        ''' key.
        ''' </summary>
        Default Public ReadOnly Property CacheIndex(ByVal sTipo As String) As Integer
            Get
                Dim idx As Integer = -1
                Dim boFound As Boolean = False

                ' Keys of two or more characters are capitalized, so "cap" and "CAP" both become
                ' "Cap"; a one-character key is used unchanged.
                If sTipo.Length >= 2 Then
                    sTipo = sTipo.Substring(0, 1).ToUpperInvariant & sTipo.Substring(1).ToLowerInvariant
                End If

                If dicCacheIndex IsNot Nothing AndAlso dicCacheIndex.Count > 0 Then

                    If Not dicCacheIndex.TryGetValue(sTipo, idx) Then
                        boFound = False
                    Else
                        boFound = True
                    End If

                End If

                ' On a miss, IndexOfKey is queried and the result is cached, -1 included, so a
                ' missing icon is not searched for again.
                If Not boFound Then
                    idx = ImageListParent.Images.IndexOfKey(sTipo)
                    If dicCacheIndex Is Nothing Then
                        dicCacheIndex = New Dictionary(Of String, Integer)
                        dicCacheIndex.Add(sTipo, idx)
                    Else
                        dicCacheIndex.Add(sTipo, idx)
                    End If
                End If

                Return idx
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Draws only in Tile view; in any other view, or if drawing throws, it returns False and
        ''' the item is reported as not drawn.
        ''' </summary>
        Public Overrides Function RenderItem(e As DrawListViewItemEventArgs, g As Graphics, itemBounds As Rectangle, rowObject As Object) As Boolean
            Dim ctl As BrightIdeasSoftware.ObjectListView = e.Item.ListView
            Dim boReturn As Boolean = False
            Try
                If ctl IsNot Nothing Then
                    If ctl.View = View.Tile Then
                        ' Drawing goes to an off-screen buffer the size of the item, and Render
                        ' copies it onto the original surface at the end, which avoids flicker.
                        Using bufferedGraphicsContext As BufferedGraphics = BufferedGraphicsManager.Current.Allocate(g, itemBounds)
                        ' The highlight shows only when the item is selected and either the list
                        ' has focus or HideSelection is off.
                        Dim selected As Boolean = e.Item.Selected And (Not ctl.HideSelection Or ctl.Focused)
                        g = bufferedGraphicsContext.Graphics
                        If selected Then
                            g.Clear(ctl.HighlightBackgroundColor)
                        Else
                            g.Clear(ctl.BackColor)
                        End If
                        g.SmoothingMode = BrightIdeasSoftware.ObjectListView.SmoothingMode
                        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                        g.TextRenderingHint = BrightIdeasSoftware.ObjectListView.TextRenderingHint

                        boReturn = proDrawTile(g, itemBounds, rowObject, ctl, e.Item)

                        bufferedGraphicsContext.Render()
                        End Using
                    End If
                End If

            Catch ex As Exception
                boReturn = False
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Draws only rows backed by a norPericoloRow; any other row object returns False without
        ''' drawing anything.
        ''' </summary>
        Protected Overridable Function proDrawTile(ByVal g As Graphics, ByVal itemBounds As Rectangle _
                                          , ByVal rowObject As Object, ByVal grd As BrightIdeasSoftware.ObjectListView _
                                          , ByVal item As BrightIdeasSoftware.OLVListItem) As Boolean

            Dim boReturn As Boolean = False

            If rowObject IsNot Nothing AndAlso TypeOf rowObject Is DataRowView Then
                Dim dr As DataRow = DirectCast(rowObject, DataRowView).Row

                If dr IsNot Nothing AndAlso TypeOf dr Is Datasets.cemfuDataSet.norPericoloRow Then
                    Dim per As Datasets.cemfuDataSet.norPericoloRow = dr
                    ' A null Tipo falls back to "CAP" before the index lookup.
                    Dim strTipo As String = If(per.IsTipoNull, "CAP", per.Tipo)
                    Dim idx As Integer = CacheIndex(strTipo)
                    Dim strHeader As String = String.Empty
                    Dim rcH As Rectangle = itemBounds
                    ' The icon is drawn at 64x64, one pixel inside the tile, and the text moves
                    ' right by the tile height. With a 192x68 tile at X=0, the text box starts at
                    ' X=68 and is 124 wide and 66 high. With no icon, the text uses the whole
                    ' tile.
                    If idx >= 0 Then
                        ImageListParent.Draw(g, itemBounds.X + 1, itemBounds.Y + 1, 64, 64, idx)
                        rcH = New Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
                    End If

                    If Not per.IsCINull Then
                        strHeader = per.CI
                    End If

                    ' The header is CI and Titolo on separate lines, or whichever of the two is
                    ' present.
                    If Not per.IsTitoloNull Then
                        If String.IsNullOrEmpty(strHeader) Then
                            strHeader = per.Titolo
                        Else
                            strHeader &= vbCrLf & per.Titolo
                        End If
                    End If

                    Using strFormat As New StringFormat()
                        strFormat.Trimming = StringTrimming.Word
                        strFormat.Alignment = StringAlignment.Near
                        strFormat.LineAlignment = StringAlignment.Near
                        g.DrawString(strHeader, grd.Font, Brushes.Black, rcH, strFormat)
                    End Using

                    boReturn = True
                End If

            End If

            Return boReturn
        End Function

        ''' <summary>
        ''' cParent_new must be the grid that uses this renderer, because ImageListParent reads its
        ''' image lists.
        ''' </summary>
        Public Sub New(ByRef cParent_new As grdPericoliDataListView)
            cParent = cParent_new
        End Sub

    End Class

End Namespace
