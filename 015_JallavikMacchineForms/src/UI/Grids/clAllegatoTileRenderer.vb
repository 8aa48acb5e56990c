' Paints attachment rows of an ObjectListView, with a picture and description in Tile view and a
' picture-only cell in the other views. Each row's preview image comes from its linked BLOB row.
' Both drawing paths share three lazily built stores: the GUID-keyed image cache, the chosen image
' list and the type-key index cache, so repeated paints skip conversion and lookups. When a row's
' BLOB row is not yet in the dataset, painting appends its GUID to a semicolon-separated queue,
' and setting that queue subscribes Application_Idle. The idle handler loads all queued BLOB rows
' in one fill, records the GUIDs as requested so they are not queued again, and invalidates the
' list so the next paint finds the previews.
#Region " Imports "

Imports BrightIdeasSoftware
Imports Jallavik.Framework.Core
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports System.Drawing.Drawing2D

#End Region ' Imports

Namespace UI.Grids

#Region " clAllegatoTileRenderer "

    Public Class clAllegatoTileRenderer
        Inherits BrightIdeasSoftware.BaseRenderer

#Region " Member Data "

        ''' <summary>
        ''' Converts a BLOB row's preview bytes into an Image; created once in the constructor.
        ''' </summary>
        Private cBLOB As clBLOBMan

        ''' <summary>
        ''' The owning attachment list: source of the image lists, target of the idle fill and the
        ''' control invalidated after it.
        ''' </summary>
        Private cParent As grdAllegatiDataListView

        ''' <summary>
        ''' Image list chosen on first use by ImageListParent; Nothing until one of the parent's
        ''' lists is found.
        ''' </summary>
        Private ilImageListParent As ImageList = Nothing

        ''' <summary>
        ''' Preview images keyed by the attachment's BLOB GUID; created on the first stored image
        ''' and never holding a null value.
        ''' </summary>
        Private dicCache As Dictionary(Of System.Guid, Image) = Nothing

        ''' <summary>
        ''' Image-list index per normalized type key, -1 included, so a key missing from the image
        ''' list is searched only once.
        ''' </summary>
        Private dicCacheIndex As Dictionary(Of String, Integer) = Nothing

        ''' <summary>
        ''' Semicolon-separated GUIDs whose BLOB rows must be loaded on the next idle; empty means
        ''' nothing is pending.
        ''' </summary>
        Private sNeedLoadingPictures As String = String.Empty

        ''' <summary>
        ''' GUIDs sent to a load that succeeded; a GUID here is not queued again, even if its BLOB
        ''' row still is not in the dataset.
        ''' </summary>
        Private hsRequestedPictures As New HashSet(Of String)()

#End Region

#Region " Properties "

        ''' <summary>
        ''' The renderer itself, for a caller that creates it in a With block and hands it on (the
        ''' attachment list makes it its item renderer and its second column's renderer).
        ''' </summary>
        Public ReadOnly Property This() As clAllegatoTileRenderer
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ImageListParent() As ImageList
            Get
                ' Takes the first non-null of the custom renderer list, the large list and the
                ' small list, and keeps it. If all three are Nothing, the field stays Nothing and
                ' the choice is tried again on the next call.
                If (ilImageListParent Is Nothing) Then
                    If (Not cParent.CustomRendererImageList Is Nothing) Then
                        ilImageListParent = cParent.CustomRendererImageList
                    ElseIf (Not cParent.LargeImageList Is Nothing) Then
                        ilImageListParent = cParent.LargeImageList
                    ElseIf (Not cParent.SmallImageList Is Nothing) Then
                        ilImageListParent = cParent.SmallImageList
                    End If
                End If

                Return ilImageListParent
            End Get
        End Property

        Default Public Property Cache(ByVal gGUID As System.Guid) As Image
            Get
                Dim imgReturn As Image = Nothing

                ' Returns Nothing when the dictionary is absent, is empty or lacks the GUID.
                If Not dicCache Is Nothing _
                    AndAlso dicCache.Count > 0 _
                    AndAlso Not dicCache.TryGetValue(gGUID, imgReturn) Then
                    imgReturn = Nothing
                End If

                Return imgReturn
            End Get
            Protected Set(ByVal value As Image)
                ' Storing Nothing removes an existing entry or does nothing, so a later get for
                ' that GUID misses and the picture is looked up again.
                If dicCache Is Nothing Then
                    If Not value Is Nothing Then
                        dicCache = New Dictionary(Of System.Guid, System.Drawing.Image)() From {{gGUID, value}}
                    End If
                Else
                    If dicCache.ContainsKey(gGUID) Then
                        If (value Is Nothing) Then
                            dicCache.Remove(gGUID)
                        Else
                            dicCache(gGUID) = value
                        End If
                    ElseIf value Is Nothing Then
                        Return
                    Else
                        dicCache.Add(gGUID, value)
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property CacheIndex(ByVal sTipo As String) As Integer
            Get
                Dim iReturn As Integer = -1
                Dim bFound As Boolean = False

                ' Normalizes the key to one upper-case letter followed by lower case, so "ZZZ"
                ' becomes "Zzz". Differently cased inputs therefore share one entry in the
                ' case-sensitive dictionary; keys of zero or one character are used as given.
                If sTipo.Length >= 2 Then
                    sTipo = sTipo.Substring(0, 1).ToUpperInvariant() & sTipo.Substring(1).ToLowerInvariant()
                End If

                If Not dicCacheIndex Is Nothing AndAlso dicCacheIndex.Count > 0 Then
                    If Not dicCacheIndex.TryGetValue(sTipo, iReturn) Then
                        bFound = False
                    Else
                        bFound = True
                    End If
                End If

                ' On a miss the index comes from the image list's key lookup, which gives -1 for
                ' an absent key. The result is stored, -1 included, so the next call with the same
                ' key is answered from the dictionary.
                If Not bFound Then
                    iReturn = ImageListParent.Images.IndexOfKey(sTipo)

                    If dicCacheIndex Is Nothing Then
                        dicCacheIndex = New Dictionary(Of String, Integer)() From {{sTipo, iReturn}}
                    Else
                        dicCacheIndex.Add(sTipo, iReturn)
                    End If
                End If

                Return iReturn
            End Get
        End Property

        Public Property NeedLoadingPictures As String
            Get
                Return Me.sNeedLoadingPictures
            End Get
            Private Set(ByVal in_value As String)
                ' Only a changed value touches the Idle subscription. The handler is removed first
                ' and added back only for a non-empty queue, so appending GUIDs keeps a single
                ' subscription and clearing the queue unsubscribes.
                If in_value <> Me.sNeedLoadingPictures Then
                    Me.sNeedLoadingPictures = in_value

                    RemoveHandler Application.Idle, AddressOf Me.Application_Idle

                    If Not String.IsNullOrEmpty(Me.sNeedLoadingPictures) Then
                        AddHandler Application.Idle, AddressOf Me.Application_Idle
                    End If
                End If
            End Set
        End Property

#End Region ' Properties

#Region " Base Overrides "

        ''' <summary>
        ''' Tile view gets the buffered tile with picture and description, and every other view gets
        ''' the picture-only cell. Any exception while drawing is swallowed and reported as False,
        ''' so it does not escape the paint.
        ''' </summary>
        Public Overrides Function OptionalRender(ByVal g As Graphics, ByVal r As Rectangle) As Boolean
            Dim bReturn As Boolean = False

            Try
                If (Me.ListView.View = View.Tile) Then
                    bReturn = proDrawTile(g, r)
                Else
                    bReturn = proDrawImageCell(g, r)
                End If
            Catch ex As Exception
                bReturn = False
            End Try

            Return bReturn
        End Function

        ''' <summary>
        ''' Handle the HitTest differently when in Tile view. Essentially the whole item should be clickable.
        ''' </summary>
        Protected Overrides Sub HandleHitTest(ByVal g As System.Drawing.Graphics, ByVal hti As OlvListViewHitTestInfo, ByVal x As Integer, ByVal y As Integer)
            ' Tile view HitTests are simple -- they concern only whether the point is within the cell or not
            hti.HitTestLocation = HitTestLocation.InCell
        End Sub

#End Region ' Base Overrides

#Region " Method "

        ''' <summary>
        ''' Returns True only when the row object is a DataRowView over an attachment row. Example
        ''' with bounds (10,20,300,70): the preview fills the square (11,21,68,68) and the
        ''' description goes in (80,21,230,68).
        ''' </summary>
        Protected Overridable Function proDrawTile(ByVal g As Graphics, ByVal itemBounds As Rectangle) As Boolean
            Dim bReturn As Boolean = False

            If Not Me.RowObject Is Nothing _
                AndAlso TypeOf (Me.RowObject) Is DataRowView Then

                Dim drv As DataRowView = DirectCast(Me.RowObject, DataRowView)
                Dim dr As DataRow = drv.Row

                If Not dr Is Nothing _
                    AndAlso TypeOf (dr) Is cemfuDataSet.relRTFAllegatoRow Then

                    ' The buffer covers itemBounds and all drawing below goes to buf.Graphics, so
                    ' the tile reaches the screen in one copy at Render.
                    Using buf As BufferedGraphics = BufferedGraphicsManager.Current.Allocate(g, itemBounds)
                    ' The highlight shows only when the item is selected and its selection is
                    ' visible, that is, when the list is focused or does not hide selection.
                    Dim isSelected As Boolean = Me.IsItemSelected And (Not Me.ListView.HideSelection Or Me.ListView.Focused)

                    g = buf.Graphics

                    If isSelected Then
                        g.Clear(Me.ListView.HighlightBackgroundColor)
                    Else
                        g.Clear(Me.ListView.BackColor)
                    End If

                    g.SmoothingMode = BrightIdeasSoftware.ObjectListView.SmoothingMode
                    g.PixelOffsetMode = PixelOffsetMode.HighQuality
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.CompositingQuality = CompositingQuality.HighQuality
                    g.TextRenderingHint = BrightIdeasSoftware.ObjectListView.TextRenderingHint


                    ' Cast the DataRow
                    Dim drTarget As cemfuDataSet.relRTFAllegatoRow = DirectCast(dr, cemfuDataSet.relRTFAllegatoRow)

                    'Determine Everything we need:
                    Dim sTipo As String = "ZZZ"
                    ' A cache hit skips both the BLOB row lookup and the image conversion.
                    Dim imgTarget As Image = Me.Cache(drTarget.GUID_fraBLOB)
                    Dim sDescrizione As String = If(drTarget.IsDSNull(), String.Empty, drTarget.DS)
                    Dim recDesc As Rectangle = itemBounds

                    If imgTarget Is Nothing Then
                        Dim drTmpLink As cemfuDataSet.fraBLOBRow = drTarget.fraBLOBRow

                        ' A missing BLOB row means the preview must be loaded. The GUID is queued
                        ' unless a successful load already asked for it; the first entry is set
                        ' alone and later ones are appended after a semicolon, as in "g1;g2".
                        If drTmpLink Is Nothing AndAlso Not Me.hsRequestedPictures.Contains(drTarget.GUID_fraBLOB.ToString()) Then
                            If String.IsNullOrEmpty(Me.NeedLoadingPictures) Then
                                Me.NeedLoadingPictures = drTarget.GUID_fraBLOB.ToString()
                            Else
                                Me.NeedLoadingPictures &= ";" & drTarget.GUID_fraBLOB.ToString()
                            End If
                        End If

                        'Pick up the Link
                        If drTmpLink IsNot Nothing AndAlso Not drTmpLink.IsAnteprimaNull Then
                            ' A BLOB row with a null preview leaves imgTarget Nothing and queues
                            ' nothing, so the type icon is drawn instead.
                            imgTarget = cBLOB.ConvertToImage(drTmpLink.Anteprima)
                        End If

                        ' Only a converted image is cached. A row without one is looked up again
                        ' on every paint, which is how the preview appears once the idle load has
                        ' filled its BLOB row.
                        If (imgTarget IsNot Nothing) Then
                            Me.Cache(drTarget.GUID_fraBLOB) = imgTarget 'Save it for "eventually"
                        End If
                    End If

                    'Display the image;
                    If imgTarget IsNot Nothing Then
                        ' The preview is a square as tall as the item, less a 1-pixel margin on
                        ' each side, and the text then starts one item-height from the left edge.
                        Dim rec As New Rectangle(itemBounds.X + 1, itemBounds.Y + 1, itemBounds.Height - 2, itemBounds.Height - 2)
                        g.DrawImage(imgTarget, rec)
                        recDesc = New Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
                    Else
                        ' Falls back to the image-list icon under the fixed type key, drawn at
                        ' 64x64 whatever the item height. When the key is missing nothing is drawn
                        ' and the text keeps the whole tile.
                        Dim idx As Integer = Me.CacheIndex(sTipo)
                        If idx >= 0 Then
                            Me.ImageListParent.Draw(g, itemBounds.X + 1, itemBounds.Y + 1, 64, 64, idx)
                            recDesc = New Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
                        End If
                    End If

                    ' A null or empty description draws nothing; otherwise the text is clipped to
                    ' recDesc with an ellipsis at a word boundary.
                    If Not String.IsNullOrEmpty(sDescrizione) Then
                        Using sf As New Drawing.StringFormat()
                            sf.Trimming = Drawing.StringTrimming.EllipsisWord
                            sf.Alignment = Drawing.StringAlignment.Near
                            sf.LineAlignment = Drawing.StringAlignment.Near
                            g.DrawString(sDescrizione, Me.Font, Me.TextBrush, recDesc, sf)
                        End Using
                    End If

                    ' Copies the buffered tile onto the list's own graphics; without this call
                    ' nothing drawn above would be visible.
                    buf.Render()
                    End Using


                    bReturn = True
                End If
            End If

            Return bReturn
        End Function

        ''' <summary>
        ''' Uses the same picture lookup, caching and load queueing as proDrawTile, but draws
        ''' straight onto the given graphics without buffering and shows no description text.
        ''' </summary>
        Protected Overridable Function proDrawImageCell(ByVal g As Graphics, ByVal itemBounds As Rectangle) As Boolean
            Dim bReturn As Boolean = False

            If Not Me.RowObject Is Nothing _
                AndAlso TypeOf (Me.RowObject) Is DataRowView Then

                Dim drv As DataRowView = DirectCast(Me.RowObject, DataRowView)
                Dim dr As DataRow = drv.Row

                If Not dr Is Nothing _
                    AndAlso TypeOf (dr) Is cemfuDataSet.relRTFAllegatoRow Then

                    Dim isSelected As Boolean = Me.IsItemSelected And (Not Me.ListView.HideSelection Or Me.ListView.Focused)

                    Using bg As New SolidBrush(If(isSelected, Me.ListView.HighlightBackgroundColor, Me.ListView.BackColor))
                        g.FillRectangle(bg, itemBounds)
                    End Using

                    g.SmoothingMode = BrightIdeasSoftware.ObjectListView.SmoothingMode
                    g.PixelOffsetMode = PixelOffsetMode.HighQuality
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.CompositingQuality = CompositingQuality.HighQuality
                    g.TextRenderingHint = BrightIdeasSoftware.ObjectListView.TextRenderingHint


                    ' Cast the DataRow
                    Dim drTarget As cemfuDataSet.relRTFAllegatoRow = DirectCast(dr, cemfuDataSet.relRTFAllegatoRow)

                    'Determine Everything we need:
                    Dim sTipo As String = "ZZZ"
                    Dim imgTarget As Image = Me.Cache(drTarget.GUID_fraBLOB)

                    If imgTarget Is Nothing Then
                        Dim drTmpLink As cemfuDataSet.fraBLOBRow = drTarget.fraBLOBRow

                        If drTmpLink Is Nothing AndAlso Not Me.hsRequestedPictures.Contains(drTarget.GUID_fraBLOB.ToString()) Then
                            If String.IsNullOrEmpty(Me.NeedLoadingPictures) Then
                                Me.NeedLoadingPictures = drTarget.GUID_fraBLOB.ToString()
                            Else
                                Me.NeedLoadingPictures &= ";" & drTarget.GUID_fraBLOB.ToString()
                            End If
                        End If

                        'Pick up the Link
                        If drTmpLink IsNot Nothing AndAlso Not drTmpLink.IsAnteprimaNull Then
                            imgTarget = cBLOB.ConvertToImage(drTmpLink.Anteprima)
                        End If

                        If (imgTarget IsNot Nothing) Then
                            Me.Cache(drTarget.GUID_fraBLOB) = imgTarget 'Save it for "eventually"
                        End If
                    End If

                    'Display the image;
                    If imgTarget IsNot Nothing Then
                        Dim rec As New Rectangle(itemBounds.X + 1, itemBounds.Y + 1, itemBounds.Height - 2, itemBounds.Height - 2)
                        g.DrawImage(imgTarget, rec)
                    Else
                        Dim idx As Integer = Me.CacheIndex(sTipo)
                        If idx >= 0 Then
                            Me.ImageListParent.Draw(g, itemBounds.X + 1, itemBounds.Y + 1, 64, 64, idx)
                        End If
                    End If


                    ' True for any matching row, even when neither a picture nor an icon was
                    ' drawn.
                    bReturn = True
                End If
            End If

            Return bReturn
        End Function

        ''' <summary>
        ''' Unsubscribes first so it runs once per queued batch and not on every idle tick. It then
        ''' snapshots the queue and fills the parent's data source with the BLOB rows of all queued
        ''' GUIDs.
        ''' </summary>
        Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
            RemoveHandler Application.Idle, AddressOf Me.Application_Idle


            Dim bOK As Boolean = False
            Dim sRequested As String = Me.NeedLoadingPictures

            Try
                If (Not String.IsNullOrEmpty(Me.NeedLoadingPictures)) Then
                    Dim idoBLOB As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").DataObjectInstanceCache("fraBLOB")

                    If Not idoBLOB Is Nothing Then
                        ' All queued GUIDs go to a single FillByGUIDList command as the same
                        ' semicolon-separated string.
                        Dim cmd As New Jallavik.DataObjects.Library.DataObjectCommand("FillByGUIDList", Me.NeedLoadingPictures, New String() {"fraBLOB", "Statistiche"})

                        ' Rows are merged into the existing tables without clearing them first,
                        ' and PreserveChanges keeps pending edits in rows that are already
                        ' present.
                        cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                        cmd.LoadParameters(String.Empty).FillLoadOption = LoadOption.PreserveChanges

                        idoBLOB.Fill(Me.cParent.BindingSourceDataSource, cmd)


                        ' Lets pending messages run, including paints. GUIDs queued by those
                        ' paints are cleared below, but the Invalidate repaint queues again any
                        ' still missing that were not part of this load.
                        Application.DoEvents()
                    End If
                End If

                ' Also reached when the queue was empty or no data object was returned; both count
                ' as success.
                bOK = True
            Catch ex As Exception
                bOK = False
            Finally
                ' On success the snapshot GUIDs are marked as requested, the queue is cleared
                ' (which also leaves Idle unsubscribed) and the list repaints to pick up the
                ' loaded previews. On failure the queue is kept and the handler is subscribed
                ' again, so the load is retried on a later idle.
                If bOK Then
                    Me.hsRequestedPictures.UnionWith(sRequested.Split(";"c))
                    Me.NeedLoadingPictures = String.Empty
                    Me.cParent.Invalidate()
                Else
                    AddHandler Application.Idle, AddressOf Me.Application_Idle
                End If
            End Try
        End Sub

#End Region ' Method()

#Region " Constructors "

        ''' <summary>
        ''' Keeps the owning list for image lists, data and repaint, and creates the preview
        ''' converter.
        ''' </summary>
        Public Sub New( _
            ByRef cParent_new As grdAllegatiDataListView _
            )
            Me.cParent = cParent_new

            Me.cBLOB = New clBLOBMan()
        End Sub

#End Region ' Constructors

    End Class

#End Region ' clAllegatoTileRenderer 

End Namespace
