' Paints norPericoloRow rows of an ObjectListView as tiles in Tile view, with an image-list icon
' chosen by the row's type beside the row's CI and Titolo. RenderItem prepares a buffered graphics
' and proDrawTile draws into it, while other views get nothing drawn and a False result. No image
' cache is kept and nothing is loaded. The only state is the lazily chosen image list and the
' per-type index cache, both built on first use.
#Region " Imports "

Imports BrightIdeasSoftware
Imports Jallavik.Framework.Core
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports System.Drawing.Drawing2D

#End Region ' Imports

Namespace UI.Grids

#Region " clPericoloTileRenderer "

    Public Class clPericoloTileRenderer
        Inherits BrightIdeasSoftware.AbstractRenderer

#Region " Member Data "

        ''' <summary>
        ''' Owning list, read only for its image lists.
        ''' </summary>
        Private cParent As grdPericoliDataListView

        ''' <summary>
        ''' Chosen once by ImageListParent; stays Nothing while the list has no image list.
        ''' </summary>
        Private ilImageListParent As ImageList = Nothing

        ''' <summary>
        ''' Index per normalized type key, -1 included, so each key is searched in the image list
        ''' only once.
        ''' </summary>
        Private dicCacheIndex As Dictionary(Of String, Integer) = Nothing

#End Region

#Region " Properties "

        Public ReadOnly Property ImageListParent() As ImageList
            Get
                ' Takes the first non-null of the custom renderer, large and small image lists.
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

        ''' <summary>
        ''' Default property, so the renderer can be indexed by type key. It normalizes "cap" to
        ''' "Cap" so casing variants share one entry; one-character keys are used as given.
        ''' </summary>
        Default Public ReadOnly Property CacheIndex(ByVal sTipo As String) As Integer
            Get
                Dim iReturn As Integer = -1
                Dim bFound As Boolean = False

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

                ' On a miss the image list's index for the key is taken (-1 if absent) and
                ' remembered.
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

#End Region

#Region " Base Overrides "

        ''' <summary>
        ''' Draws only in Tile view. Other views, and items without a list, give False with nothing
        ''' drawn, and drawing exceptions are swallowed into False.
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

                    ' All drawing goes to a buffer over the item and reaches the screen at Render.
                    Using buf As BufferedGraphics = BufferedGraphicsManager.Current.Allocate(g, itemBounds)
                    ' The highlight shows only when the item is selected and its selection is
                    ' visible.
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
        ''' Returns True for any DataRowView over a norPericoloRow, even when no icon was found.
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
                    AndAlso (TypeOf (dr) Is cemfuDataSet.norPericoloRow) Then

                    Dim drTarget As cemfuDataSet.norPericoloRow = DirectCast(dr, cemfuDataSet.norPericoloRow)

                    'Determine Everything we need:
                    Dim sTipo As String = If(drTarget.IsTipoNull(), "CAP", drTarget.Tipo)
                    ' The type key defaults to "CAP" when Tipo is null; the index is -1 when the
                    ' image list lacks that key.
                    Dim iImgIdx As Integer = Me.CacheIndex(sTipo)
                    Dim sTesto As String = String.Empty
                    Dim recDesc As Rectangle = itemBounds

                    'Display the image;
                    If iImgIdx >= 0 Then
                        ' Draws a fixed 64x64 icon, and the text starts one item-height from the
                        ' left: bounds (0,0,300,70) give a text area of (70,1,230,68). Without an
                        ' icon the text uses the whole item.
                        Me.ImageListParent.Draw(g, itemBounds.X + 1, itemBounds.Y + 1, 64, 64, iImgIdx)
                        recDesc = New Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
                    End If

                    ' CI comes first, then Titolo on the next line; either field alone is shown
                    ' alone.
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
                        ' Black text whatever the selection state, clipped to recDesc with an
                        ' ellipsis at a word boundary.
                        g.DrawString(sTesto, grd.Font, Drawing.Brushes.Black, recDesc, sf)
                    End Using


                    bReturn = True
                End If
            End If

            Return bReturn
        End Function

#End Region


#Region " Constructors "

        ''' <summary>
        ''' Keeps the owning list; everything else is built on first use.
        ''' </summary>
        Public Sub New(ByRef cParent_new As grdPericoliDataListView)
            Me.cParent = cParent_new
        End Sub

#End Region ' Constructors

    End Class

#End Region ' clPericoloTileRenderer

End Namespace
