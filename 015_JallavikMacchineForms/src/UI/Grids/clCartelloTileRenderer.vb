' Paints norCartelloRow rows of an ObjectListView as tiles in Tile view, with a picture on the
' left and the row's CI and Titolo on the right. RenderItem prepares a buffered graphics and
' proDrawTile draws into it; in every other view nothing is drawn and the result is False. The
' picture comes from the GUID-keyed cache or from converting the preview of the linked BLOB row,
' and rows without a picture fall back to an image-list icon chosen by the row's type. Missing
' BLOB rows are queued as a semicolon-separated GUID list whose setter subscribes
' Application_Idle. The idle handler loads them in one fill, records them as requested and
' invalidates the list.
#Region " Imports "

Imports BrightIdeasSoftware
Imports Jallavik.Framework.Core
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports System.Drawing.Drawing2D

#End Region ' Imports

Namespace UI.Grids

#Region " clCartelloTileRenderer "

    Public Class clCartelloTileRenderer
        Inherits BrightIdeasSoftware.AbstractRenderer

#Region " Member Data "

        ''' <summary>
        ''' Converts preview bytes into images; created in the constructor.
        ''' </summary>
        Private cBLOB As clBLOBMan

        ''' <summary>
        ''' Owning list: source of the image lists, target of the idle fill and the control
        ''' repainted after it.
        ''' </summary>
        Private cParent As grdCartelliDataListView

        Private ilImageListParent As ImageList = Nothing

        ''' <summary>
        ''' Previews keyed by the row's BLOB GUID; never holds a null value.
        ''' </summary>
        Private dicCache As Dictionary(Of System.Guid, Image) = Nothing

        ''' <summary>
        ''' Index per normalized type key, -1 included, so each key is searched in the image list
        ''' only once.
        ''' </summary>
        Private dicCacheIndex As Dictionary(Of String, Integer) = Nothing

        ''' <summary>
        ''' Semicolon-separated GUIDs awaiting the idle load; empty when nothing is pending.
        ''' </summary>
        Private sNeedLoadingPictures As String = String.Empty

        ''' <summary>
        ''' GUIDs covered by a successful load; they are not queued again.
        ''' </summary>
        Private hsRequestedPictures As New HashSet(Of String)()

#End Region

#Region " Properties "

        Public ReadOnly Property ImageListParent() As ImageList
            Get
                ' Takes the first non-null of the custom, large and small image lists and keeps it
                ' once found.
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

                ' Returns Nothing for an absent dictionary, an empty one or an unknown GUID.
                If Not dicCache Is Nothing _
                    AndAlso dicCache.Count > 0 _
                    AndAlso Not dicCache.TryGetValue(gGUID, imgReturn) Then
                    imgReturn = Nothing
                End If

                Return imgReturn
            End Get
            Protected Set(ByVal value As Image)
                ' Storing Nothing removes an existing entry and is otherwise ignored, so only real
                ' images are stored.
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

                ' "CAP" and "cap" both become "Cap", giving one dictionary entry per key whatever
                ' the row's casing.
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

                ' The index is cached even when it is -1, so a type missing from the image list is
                ' not searched again.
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
                ' Setting the same value again changes nothing. Any change removes the Idle
                ' handler and adds it back only for a non-empty queue, which keeps at most one
                ' subscription.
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
        ''' Only Tile view is drawn. In any other view, or when the item has no list, the method
        ''' returns False without touching the graphics, and exceptions from drawing are swallowed
        ''' into False.
        ''' </summary>
        Public Overrides Function RenderItem( _
            ByVal e As System.Windows.Forms.DrawListViewItemEventArgs, _
            ByVal g As System.Drawing.Graphics, _
            ByVal itemBounds As System.Drawing.Rectangle, _
            ByVal rowObject As Object _
            ) As Boolean

            Dim grd As ObjectListView = e.Item.ListView
            Dim bReturn As Boolean = False

            Try
                If Not grd Is Nothing _
                    AndAlso grd.View = View.Tile Then

                    ' Background, picture and text all go to a buffer sized to the item, which
                    ' Render then copies to the screen.
                    Using buf As BufferedGraphics = BufferedGraphicsManager.Current.Allocate(g, itemBounds)
                    ' The highlight shows only when the item is selected and its selection is
                    ' visible, that is, when the list is focused or does not hide selection.
                    Dim isSelected As Boolean = e.Item.Selected And (Not grd.HideSelection Or grd.Focused)

                    g = buf.Graphics

                    If isSelected Then
                        g.Clear(grd.HighlightBackgroundColor)
                    Else
                        g.Clear(grd.BackColor)
                    End If

                    g.SmoothingMode = BrightIdeasSoftware.ObjectListView.SmoothingMode
                    g.PixelOffsetMode = PixelOffsetMode.HighQuality
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.CompositingQuality = CompositingQuality.HighQuality
                    g.TextRenderingHint = BrightIdeasSoftware.ObjectListView.TextRenderingHint

                    ' proDrawTile receives the buffer graphics, because g now refers to it.
                    bReturn = proDrawTile(g, itemBounds, rowObject, grd, e.Item)
                    buf.Render()
                    End Using
                End If
            Catch ex As Exception
                bReturn = False
            End Try

            Return bReturn
        End Function

#End Region ' Base Overrides 

#Region " Method "

        ''' <summary>
        ''' Returns True only for a DataRowView over a norCartelloRow. With bounds (0,0,320,72) the
        ''' picture fills (1,1,70,70) and the text goes in (72,1,248,70).
        ''' </summary>
        Protected Overridable Function proDrawTile( _
            ByVal g As System.Drawing.Graphics,
            ByVal itemBounds As System.Drawing.Rectangle, _
            ByVal rowObject As Object, _
            ByVal grd As BrightIdeasSoftware.ObjectListView, _
            ByVal item As BrightIdeasSoftware.OLVListItem _
            ) As Boolean

            Dim bReturn As Boolean = False

            If (Not rowObject Is Nothing) _
                AndAlso (TypeOf (rowObject) Is DataRowView) Then
                Dim drv As DataRowView = DirectCast(rowObject, DataRowView)
                Dim dr As DataRow = drv.Row

                If (Not dr Is Nothing) _
                    AndAlso (TypeOf (dr) Is cemfuDataSet.norCartelloRow) Then

                    Dim drTarget As cemfuDataSet.norCartelloRow = DirectCast(dr, cemfuDataSet.norCartelloRow)

                    'Determine Everything we need:
                    Dim sTipo As String = If(drTarget.IsTipoNull(), "CAP", drTarget.Tipo)
                    ' A null BLOB GUID means no picture at all: the cache is not consulted,
                    ' nothing is queued, and the type icon is used, with "CAP" as the type when
                    ' Tipo is null.
                    Dim imgTarget As Image = If(drTarget.IsGUIDF_fraBlobNull(), Nothing, Me.Cache(drTarget.GUIDF_fraBlob))
                    Dim sTesto As String = String.Empty
                    Dim recDesc As Rectangle = itemBounds

                    If imgTarget Is Nothing AndAlso Not drTarget.IsGUIDF_fraBlobNull Then
                        Dim drTmpLink As cemfuDataSet.fraBLOBRow = drTarget.fraBLOBRow

                        ' The GUID is queued only when its BLOB row is absent from the dataset and
                        ' no successful load has already asked for it.
                        If drTmpLink Is Nothing AndAlso Not Me.hsRequestedPictures.Contains(drTarget.GUIDF_fraBlob.ToString()) Then
                            If String.IsNullOrEmpty(Me.NeedLoadingPictures) Then
                                Me.NeedLoadingPictures = drTarget.GUIDF_fraBlob.ToString()
                            Else
                                Me.NeedLoadingPictures &= ";" & drTarget.GUIDF_fraBlob.ToString()
                            End If
                        End If

                        'Pick up the Link
                        If drTmpLink IsNot Nothing AndAlso Not drTmpLink.IsAnteprimaNull Then
                            ' A BLOB row that is present but has a null preview yields no image
                            ' and queues nothing, so the icon is used.
                            imgTarget = cBLOB.ConvertToImage(drTmpLink.Anteprima)
                        End If


                        ' Only converted images are cached, so a row without one is looked up
                        ' again on each paint until the idle load supplies its BLOB row.
                        If (imgTarget IsNot Nothing) Then
                            Me.Cache(drTarget.GUIDF_fraBlob) = imgTarget 'Save it for "eventually"
                        End If
                    End If


                    'Display the image;
                    If imgTarget IsNot Nothing Then
                        Dim rec As New Rectangle(itemBounds.X + 1, itemBounds.Y + 1, itemBounds.Height - 2, itemBounds.Height - 2)
                        g.DrawImage(imgTarget, rec)
                        recDesc = New Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
                    Else
                        ' The icon is drawn at a fixed 64x64. If the type key is not in the image
                        ' list nothing is drawn and recDesc stays the whole item.
                        Dim idx As Integer = Me.CacheIndex(sTipo)

                        If (idx >= 0) Then
                            Me.ImageListParent.Draw(g, itemBounds.X + 1, itemBounds.Y + 1, 64, 64, idx)
                            recDesc = New Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
                        End If
                    End If



                    ' The text is CI followed by Titolo on a new line, so CI "A1" with Titolo "X"
                    ' prints two lines; either field alone is shown alone.
                    If Not drTarget.IsCINull() Then
                        sTesto = drTarget.CI
                    End If

                    If Not drTarget.IsTitoloNull() Then
                        If String.IsNullOrEmpty(sTesto) Then
                            sTesto = drTarget.Titolo
                        Else
                            sTesto &= Environment.NewLine & drTarget.Titolo
                        End If
                    End If

                    Using sf As New Drawing.StringFormat()
                        sf.Trimming = Drawing.StringTrimming.EllipsisWord
                        sf.Alignment = Drawing.StringAlignment.Near
                        sf.LineAlignment = Drawing.StringAlignment.Near
                        ' Drawn in black whatever the selection state, inside recDesc with an
                        ' ellipsis at a word boundary.
                        g.DrawString(sTesto, grd.Font, Drawing.Brushes.Black, recDesc, sf)
                    End Using


                    bReturn = True
                End If
            End If

            Return bReturn
        End Function

        ''' <summary>
        ''' Unsubscribes itself first and snapshots the queue. It then fills the parent's data
        ''' source with the BLOB rows of every queued GUID in one FillByGUIDList call, merging
        ''' without clearing and preserving pending changes.
        ''' </summary>
        Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
            RemoveHandler Application.Idle, AddressOf Me.Application_Idle


            Dim bOK As Boolean = False
            Dim sRequested As String = Me.NeedLoadingPictures

            Try
                If (Not String.IsNullOrEmpty(Me.NeedLoadingPictures)) Then
                    Dim idoBLOB As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").DataObjectInstanceCache("fraBLOB")

                    If Not idoBLOB Is Nothing Then
                        Dim cmd As New Jallavik.DataObjects.Library.DataObjectCommand("FillByGUIDList", Me.NeedLoadingPictures, New String() {"fraBLOB", "Statistiche"})

                        cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                        cmd.LoadParameters(String.Empty).FillLoadOption = LoadOption.PreserveChanges

                        idoBLOB.Fill(Me.cParent.BindingSourceDataSource, cmd)


                        ' Paints run here may queue GUIDs that are cleared below. The Invalidate
                        ' repaint queues them again if they are still missing and were not part of
                        ' this load.
                        Application.DoEvents()
                    End If
                End If

                ' An empty queue or a missing data object also counts as success.
                bOK = True
            Catch ex As Exception
                bOK = False
            Finally
                ' On success the snapshot is marked as requested, the queue is emptied (which
                ' drops the Idle handler) and the list repaints. On failure the queue is kept and
                ' the handler subscribed again, so the load is retried on a later idle.
                If bOK Then
                    Me.hsRequestedPictures.UnionWith(sRequested.Split(";"c))
                    Me.NeedLoadingPictures = String.Empty
                    Me.cParent.Invalidate()
                Else
                    AddHandler Application.Idle, AddressOf Me.Application_Idle
                End If
            End Try
        End Sub

#End Region


#Region " Constructors "

        ''' <summary>
        ''' Stores the owning list and creates the preview converter.
        ''' </summary>
        Public Sub New(ByRef cParent_new As grdCartelliDataListView)
            Me.cParent = cParent_new

            Me.cBLOB = New clBLOBMan()
        End Sub

#End Region ' Constructors

    End Class

#End Region ' clCartelloTileRenderer

End Namespace
