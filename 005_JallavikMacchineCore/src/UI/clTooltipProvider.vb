' Builds HTML tooltips for the nodes of an Aga tree whose tags are BaseNode objects, using the
' data rows behind each node. GetToolTip is the entry point: when the pointer is over a node's
' state icon it first tries an image-only tip, and otherwise it falls back to a text tip built by
' the preview classes. The text tip is cached on the node for the current verbosity. The single
' HtmlToolTip instance resolves "blob:" image sources by loading previews from the fraBLOB table.
' Each decoded image is cached in a dictionary, but only after LoadingBlob subscribers allow the
' load.
#Region " Imports "

Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Macchine.Core.Export.HTML.Tips
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Datasets
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls
Imports Jallavik.Framework.UI.HtmlRenderer.Core
Imports Jallavik.Framework.UI.HtmlRenderer.Core.Entities
Imports Jallavik.Framework.UI.HtmlRenderer.WinForms
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Net
#End Region

Namespace UI
''' <summary>
''' Implements IToolTipProviderExtended on top of the tree's IToolTipProvider, and holds one shared
''' HtmlToolTip, one image cache and one dataset reference for every node it serves.
''' </summary>
Public Class clToolTipProvider : Implements IToolTipProviderExtended

#Region " Editor Events "

#Region " Private Events "

    ''' <summary>
    ''' Creates the handler list on first access, so a provider with no subscribers never allocates
    ''' one.
    ''' </summary>
    Protected Overridable ReadOnly Property Events() As EventHandlerList
        Get
            If Me.cEvents Is Nothing Then Me.cEvents = New EventHandlerList()
            Return Me.cEvents
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when at least one LoadingBlob handler exists and none cancels. With no
    ''' subscribers it returns False, so blob previews are never loaded and callers fall back to the
    ''' default icon.
    ''' </summary>
    Protected Overridable Function OnLoadingBlob(ByVal gGUID As Guid) As Boolean
        Dim bLoad As Boolean = False
        ' Checks the backing field before the property, so asking whether anyone listens does not
        ' create the handler list.
        If Me.cEvents IsNot Nothing AndAlso Me.Events("LoadingBlob") IsNot Nothing Then
            Dim e As New CancelEventArgs(Of Guid)(gGUID)
            e.Cancel = False ' this seems necessary if you want to cancel only at a certain condition
            RaiseEvent LoadingBlob(Me, e)
            bLoad = Not e.Cancel
        End If
        Return bLoad
    End Function

    ''' <summary>
    ''' Stores handlers in the shared EventHandlerList under the "LoadingBlob" key rather than in a
    ''' dedicated delegate field.
    ''' </summary>
    Public Custom Event LoadingBlob As EventHandler(Of CancelEventArgs(Of Guid)) _
    Implements IToolTipProviderExtended.LoadingBlob
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Guid)))
            ' The first subscriber is added through the list; later ones are combined into the
            ' existing delegate and written back under the same key.
            Dim d As EventHandler(Of CancelEventArgs(Of Guid)) = CType(Me.Events("LoadingBlob"), EventHandler(Of CancelEventArgs(Of Guid)))
            If d Is Nothing Then
                Me.Events.AddHandler("LoadingBlob", value)
            Else
                Me.Events("LoadingBlob") = CType([Delegate].Combine(d, value), EventHandler(Of CancelEventArgs(Of Guid)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Guid)))
            Dim d As EventHandler(Of CancelEventArgs(Of Guid)) = CType(Me.Events("LoadingBlob"), EventHandler(Of CancelEventArgs(Of Guid)))
            If d Is Nothing Then
                Me.Events.RemoveHandler("LoadingBlob", value)
            Else
                Me.Events("LoadingBlob") = CType([Delegate].Remove(d, value), EventHandler(Of CancelEventArgs(Of Guid)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Guid))
            ' Looks the delegate up at raise time, so handlers added or removed between raises are
            ' honoured.
            Dim d As EventHandler(Of CancelEventArgs(Of Guid)) = CType(Me.Events("LoadingBlob"), EventHandler(Of CancelEventArgs(Of Guid)))
            If d IsNot Nothing Then
                d.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#End Region

#Region " IToolTipProviderExtended "

    ''' <summary>
    ''' Backing field for Events, left Nothing until a handler is added.
    ''' </summary>
    Private cEvents As EventHandlerList = Nothing
    ''' <summary>
    ''' Created once by GetToolTipInstance and reused for every node, so CSS class changes made in
    ''' GetToolTip carry over to the next tip shown.
    ''' </summary>
    Private tip As HtmlToolTip = Nothing

    ''' <summary>
    ''' Dataset searched by proGetSingleResourceImage for blob previews; set once in the
    ''' constructor.
    ''' </summary>
    Private dsDataSource As cemfuDataSet
    Public ReadOnly Overridable Property DataSource() As cemfuDataSet
        Get
            Return Me.dsDataSource
        End Get
    End Property

    ''' <summary>
    ''' Selects which tips are built: None disables text tips and icon tips, and only
    ''' PictureAndDetails enables icon tips.
    ''' </summary>
    Private byTipVerbosity As enTipVerbosity
    Public Overridable Property TipVerbosity() As enTipVerbosity _
    Implements IToolTipProviderExtended.TipVerbosity
        Get
            Return Me.byTipVerbosity
        End Get
        Set(ByVal Value As enTipVerbosity)
            Me.byTipVerbosity = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns an HTML img tag for the node's picture, or an empty string when the node has no
    ''' parent, verbosity is not PictureAndDetails, no row is found or any step throws.
    ''' </summary>
    Public Overridable Function GenerateToolTipForBaseNodeIcon(ByRef node As BaseNode) As String _
    Implements IToolTipProviderExtended.GenerateToolTipForBaseNodeIcon
        Dim sTip As String = String.Empty
        ' Root nodes (no Parent) are skipped, as proGetRowForNode needs the parent to look rows
        ' up.
        If (node IsNot Nothing) AndAlso (node.Parent IsNot Nothing) AndAlso (Me.TipVerbosity = enTipVerbosity.PictureAndDetails) Then
            Try

                Dim rowCurrent As DataRow = Me.proGetRowForNode(node)
                If rowCurrent IsNot Nothing Then
                    Dim sMask As String = "<img src=""{0}"" />"
                    ' Only company, machine, components and ordered technical-file nodes get icon
                    ' tips; any other node type yields an empty string, so GetToolTip falls back
                    ' to the text tip.
                    If TypeOf node Is Tree.Nodes.NodeAzienda Then
                        sTip = Me.proGenerateToolTipForAziendaRow(CType(rowCurrent, cemfuDataSet.AziendaRow), sMask)
                    ElseIf TypeOf node Is Tree.Nodes.NodeMacchina Then
                        sTip = Me.proGenerateToolTipForMacchinaRow(CType(rowCurrent, cemfuDataSet.MacchinaRow), sMask)
                    ElseIf TypeOf node Is Tree.Nodes.NodeComponenti Then
                        sTip = Me.proGenerateToolTipForMacchinaRow(CType(rowCurrent, cemfuDataSet.MacchinaRow), sMask)
                    ElseIf TypeOf node Is Tree.Nodes.NodeOrderedFT Then
                        sTip = Me.proGenerateToolTipForFascicoloTecnicoRow(CType(rowCurrent, cemfuDataSet.FascicoloTecnicoRow), sMask)
                    End If

                End If

            Catch ex As Exception
                ' Ignore exceptions, return empty string
                sTip = String.Empty
            End Try
        End If
        Return sTip

    End Function

    ''' <summary>
    ''' Returns the HTML text tip for a node, reusing the value cached on the node for the current
    ''' verbosity and building it from the node's row only when that cache is empty.
    ''' </summary>
    Public Overridable Function GenerateToolTipForBaseNodeText(ByRef node As BaseNode) As String _
    Implements IToolTipProviderExtended.GenerateToolTipForBaseNodeText
        Dim sTip As String = String.Empty
        ' A verbosity of None, a null node or a root node returns an empty string without touching
        ' the node's cache.
        If (node IsNot Nothing) AndAlso (node.Parent IsNot Nothing) AndAlso (Me.TipVerbosity <> enTipVerbosity.None) Then
            Try

                ' The node's cached value for this verbosity is checked first, so a tip is built
                ' from row data once per verbosity level.
                sTip = node.ToolTip(Me.TipVerbosity)

                ' An empty cached value is treated as missing, so a node whose last build produced
                ' nothing is rebuilt on every request.
                If String.IsNullOrEmpty(sTip) Then
                    Dim rowCurrent As DataRow = Me.proGetRowForNode(node)
                    If rowCurrent IsNot Nothing Then
                        If TypeOf node Is Tree.Nodes.NodeAzienda Then
                            sTip = Me.proGenerateToolTipForAziendaRow(CType(rowCurrent, cemfuDataSet.AziendaRow), String.Empty)
                        ElseIf TypeOf node Is Tree.Nodes.NodeProgetto Then
                            sTip = Me.proGenerateToolTipForProgettoRow(CType(rowCurrent, cemfuDataSet.ProgettoRow))
                        ElseIf TypeOf node Is Tree.Nodes.NodeMacchina Then
                            sTip = Me.proGenerateToolTipForMacchinaRow(CType(rowCurrent, cemfuDataSet.MacchinaRow), String.Empty)
                        ElseIf TypeOf node Is Tree.Nodes.NodeComponenti Then
                            sTip = Me.proGenerateToolTipForMacchinaRow(CType(rowCurrent, cemfuDataSet.MacchinaRow), String.Empty)
                        ElseIf TypeOf node Is Tree.Nodes.NodeOrderedFT Then
                            sTip = Me.proGenerateToolTipForFascicoloTecnicoRow(CType(rowCurrent, cemfuDataSet.FascicoloTecnicoRow), String.Empty)

                        ElseIf TypeOf node Is Tree.Nodes.NodeDocFTVRSchedaARCampo Then
                            sTip = Me.proGenerateToolTipForDocFTVRSchedaARCampoRow(CType(rowCurrent, cemfuDataSet.docFTVRSchedaARCampoRow))

                        End If
                    End If

                End If

            Catch ex As Exception
                ' Ignore exceptions, return empty string
                sTip = String.Empty
            Finally
                ' Cache the tooltip for next time
                node.ToolTip(Me.TipVerbosity) = sTip
            End Try
        End If
        Return sTip

    End Function

    ''' <summary>
    ''' Drops every cached preview image, so the next blob request reloads from the dataset and asks
    ''' LoadingBlob subscribers again.
    ''' </summary>
    Public Sub Clear() Implements IToolTipProviderExtended.Clear
        If Me.dicPictures IsNot Nothing Then
            Me.dicPictures.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Helper that converts stored bytes to images and resizes them, created on first use.
    ''' </summary>
    Private cBlob As clBLOBMan
    Protected ReadOnly Property Blob() As clBLOBMan
        Get
            If Me.cBlob Is Nothing Then Me.cBlob = New clBLOBMan()
            Return Me.cBlob
        End Get
    End Property

    ''' <summary>
    ''' Image cache keyed by "maxSide.GUID". The stored images are handed to the tooltip renderer on
    ''' each request, so they must not be disposed while cached.
    ''' </summary>
    Private dicPictures As Dictionary(Of String, Image)
    Protected ReadOnly Overridable Property Pictures() As Dictionary(Of String, Image)
        Get
            ' Created with a starting capacity of 10 and grown as needed.
            If Me.dicPictures Is Nothing Then Me.dicPictures = New Dictionary(Of String, Image)(10)
            Return Me.dicPictures
        End Get
    End Property

    ''' <summary>
    ''' Finds the live DataRow for a node: the node's own row if it is still attached and not
    ''' deleted, otherwise a fresh row matched by GUID among the rows the tree model supplies for
    ''' the node's parent.
    ''' </summary>
    Protected Overridable Function proGetRowForNode(ByRef node As BaseNode) As DataRow
        Dim rowCurrent As DataRow = node.CurrentRow
        ' Detached or deleted rows are discarded because reading their fields would throw or
        ' return stale data.
        If (rowCurrent IsNot Nothing) AndAlso ( _
           (rowCurrent.RowState = DataRowState.Detached) Or _
           (rowCurrent.RowState = DataRowState.Deleted) _
        ) Then
            rowCurrent = Nothing
        End If
        ' The model is only consulted when it implements ITreeModelEventHelper; otherwise a stale
        ' node simply gets no tooltip.
        If (rowCurrent Is Nothing) AndAlso (node.Model IsNot Nothing) AndAlso (TypeOf node.Model Is Tree.Events.ITreeModelEventHelper) Then
            Dim aRows() As DataRow = DirectCast(node.Model, Tree.Events.ITreeModelEventHelper).OnDataSyncing(node.Parent)
            If aRows IsNot Nothing AndAlso aRows.Length > 0 Then
                For Each row As DataRow In aRows
                    ' Assumes every returned row has a "GUID" column; a DBNull or missing column
                    ' throws, and the caller's Catch turns that into an empty tip.
                    If CType(row("GUID"), Guid) = node.GUID Then
                        rowCurrent = row
                        ' Stores the match on the node, so the next lookup skips the model query.
                        node.CurrentRow = row
                        Exit For
                    End If
                Next
            End If
        End If

        Return rowCurrent
    End Function

    ''' <summary>
    ''' Resolves a "blob:" source such as "blob:256:&lt;guid&gt;" to an image at most 256 pixels
    ''' wide. It serves repeat requests from the cache and falls back to a library icon on any
    ''' failure.
    ''' </summary>
    Protected Overridable Function proGetSingleResourceImage(ByVal sSrc As String) As Image
        Dim img As Image = Nothing
        Try

            ' Splitting on ':' gives at least three parts: the scheme, the maximum side and the
            ' GUID. Empty segments are dropped, so "blob::256:<guid>" parses the same way.
            Dim aRes() As String = sSrc.Split(New Char() {":"c}, StringSplitOptions.RemoveEmptyEntries)
            If (aRes.Length >= 3) AndAlso IsNumeric(aRes(1)) Then
                ' Values outside 0 to 65535 throw on conversion to UShort; the Catch then leaves
                ' the default icon. A value of 0 means no resizing.
                Dim iMaxSide As UShort = CInt(aRes(1).Trim)
                Dim sGUID As String = aRes(2).Trim
                Dim gGUID As Guid = Guid.Empty
                If Guid.TryParse(sGUID, gGUID) Then
                    ' The key joins the trimmed size and GUID text, so the same blob requested at
                    ' two sizes is cached twice.
                    Dim sKEY As String = String.Format("{0}.{1}", aRes(1).Trim, aRes(2).Trim)
                    ' Attempt to get picture from cache
                    If (Me.dicPictures IsNot Nothing) AndAlso (Not Me.Pictures.TryGetValue(sKEY, img)) Then img = Nothing

                    If img Is Nothing Then
                        ' Cached images are returned without raising LoadingBlob; the event is
                        ' raised only when the image must be loaded from the dataset.
                        If Me.OnLoadingBlob(gGUID) Then
                            ' Load Blob from DS
                            Dim rowBLOB As cemfuDataSet.fraBLOBRow = Me.DataSource.fraBLOB.FindByGUID(gGUID)
                            ' Rows without an Anteprima value produce no image, and the default
                            ' icon is used.
                            If (rowBLOB IsNot Nothing) AndAlso (Not rowBLOB.IsAnteprimaNull) Then
                                ' Convert from DB data to image
                                Dim imgCurrent As Image = Blob.ConvertToImage(rowBLOB.Anteprima)
                                ' Resize the image, if necessary
                                If (iMaxSide > 0) AndAlso (imgCurrent IsNot Nothing) AndAlso (imgCurrent.Width > iMaxSide) Then
                                    ' Keeps the aspect ratio. For an 800x600 preview with maximum
                                    ' side 256, the height is 600*256/800 = 192, giving a 256x192
                                    ' image.
                                    Dim iHeight As Integer = (imgCurrent.Height * iMaxSide / imgCurrent.Width)
                                    img = Blob.ResizeFixedSize(imgCurrent, iMaxSide, iHeight, Color.Transparent)
                                    ' Disposes the full-size original only when resizing produced
                                    ' a new image, so a returned original is never disposed.
                                    If img IsNot imgCurrent Then imgCurrent.Dispose()
                                Else
                                    img = imgCurrent
                                End If

                                ' Only images decoded from the dataset are cached; the fallback
                                ' icon set in Finally is never stored.
                                If img IsNot Nothing Then
                                    ' Prima di uscire carica l'immagine nella cache delle immagini
                                    Me.Pictures.Add(sKEY, img)
                                End If

                            End If

                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            img = Nothing
        Finally
            ' Runs after both success and failure, so the method normally returns the first 32x32
            ' library icon instead of Nothing.
            If img Is Nothing Then
                ' Use default image
                img = absIconManager.Current.Library(enIconSize.Size32x32).Images(0)
            End If
        End Try
        Return img
    End Function

    ''' <summary>
    ''' With a mask, returns only an img tag built from the company's image path, or an empty string
    ''' when there is no path. Without a mask, returns the full formatted HTML preview.
    ''' </summary>
    Protected Overridable Function proGenerateToolTipForAziendaRow(ByRef rowAzienda As cemfuDataSet.AziendaRow, Optional ByVal sMask As String = "") As String
        Dim sTip As String = String.Empty
        Try

            If rowAzienda IsNot Nothing Then
                Dim preview As New clAziendaPreviewHTML(Of cemfuDataSet.AziendaRow)
                preview.TipVerbosity = Me.TipVerbosity
                ' The mask decides the mode: an icon tip passes "<img src=...>", and a text tip
                ' passes an empty string.
                If Not String.IsNullOrEmpty(sMask) Then
                    Dim sImageSrc As String = preview.GetImagePath(rowAzienda)
                    If Not String.IsNullOrEmpty(sImageSrc) Then sTip = String.Format(sMask, sImageSrc)
                Else
                    sTip = preview.ToFormattedString(rowAzienda)
                End If
            End If

        Catch ex As Exception
            ' Ignore exceptions, return empty string
            sTip = String.Empty
        End Try
        Return sTip
    End Function

    ''' <summary>
    ''' Builds a project's HTML preview at the provider's verbosity; projects have no image-only
    ''' variant.
    ''' </summary>
    Protected Overridable Function proGenerateToolTipForProgettoRow(ByRef rowProgetto As cemfuDataSet.ProgettoRow) As String
        Dim sTip As String = String.Empty
        Try

            If rowProgetto IsNot Nothing Then
                Dim preview As New clProgettoPreviewHTML(Of cemfuDataSet.ProgettoRow)
                preview.TipVerbosity = Me.TipVerbosity
                sTip = preview.ToFormattedString(rowProgetto)
            End If

        Catch ex As Exception
            ' Ignore exceptions, return empty string
            sTip = String.Empty
        End Try
        Return sTip
    End Function

    ''' <summary>
    ''' Same image-or-text choice as the company version, except that 256 is passed to GetImagePath.
    ''' </summary>
    Protected Overridable Function proGenerateToolTipForMacchinaRow(ByRef rowMacchina As cemfuDataSet.MacchinaRow, Optional ByVal sMask As String = "") As String
        Dim sTip As String = String.Empty
        Try

            If rowMacchina IsNot Nothing Then
                Dim preview As New clMacchinaPreviewHTML(Of cemfuDataSet.MacchinaRow)
                preview.TipVerbosity = Me.TipVerbosity
                If Not String.IsNullOrEmpty(sMask) Then
                    ' An empty path leaves sTip empty, so GetToolTip falls back to the text tip.
                    Dim sImageSrc As String = preview.GetImagePath(rowMacchina, 256)
                    If Not String.IsNullOrEmpty(sImageSrc) Then sTip = String.Format(sMask, sImageSrc)
                Else
                    sTip = preview.ToFormattedString(rowMacchina)
                End If
            End If

        Catch ex As Exception
            ' Ignore exceptions, return empty string
            sTip = String.Empty
        End Try
        Return sTip
    End Function

    ''' <summary>
    ''' Same pattern for technical-file rows, with 256 passed to GetImagePath in image mode.
    ''' </summary>
    Protected Overridable Function proGenerateToolTipForFascicoloTecnicoRow(ByRef rowFT As cemfuDataSet.FascicoloTecnicoRow, Optional ByVal sMask As String = "") As String
        Dim sTip As String = String.Empty
        Try

            If rowFT IsNot Nothing Then
                Dim preview As New clFascicoloTecnicoPreviewHTML(Of cemfuDataSet.FascicoloTecnicoRow)
                preview.TipVerbosity = Me.TipVerbosity
                If Not String.IsNullOrEmpty(sMask) Then
                    Dim sImageSrc As String = preview.GetImagePath(rowFT, 256)
                    If Not String.IsNullOrEmpty(sImageSrc) Then sTip = String.Format(sMask, sImageSrc)
                Else
                    sTip = preview.ToFormattedString(rowFT)
                End If
            End If

        Catch ex As Exception
            ' Ignore exceptions, return empty string
            sTip = String.Empty
        End Try
        Return sTip
    End Function

    ''' <summary>
    ''' Builds the preview for a form field row, always at Normal verbosity.
    ''' </summary>
    Protected Overridable Function proGenerateToolTipForDocFTVRSchedaARCampoRow(ByRef rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow) As String
        Dim sTip As String = String.Empty
        Try

            If rowCampo IsNot Nothing Then
                Dim preview As New clDocFTVRSchedaARCampoPreview(Of cemfuDataSet.docFTVRSchedaARCampoRow)
                ' Uses a fixed Normal level here instead of the provider's TipVerbosity.
                preview.TipVerbosity = enTipVerbosity.Normal
                sTip = preview.ToFormattedString(rowCampo)
            End If

        Catch ex As Exception
            ' Ignore exceptions, return empty string
            sTip = String.Empty
        End Try
        Return sTip
    End Function

    ''' <summary>
    ''' Starts at PictureAndDetails, so icon tips and text tips are both enabled until TipVerbosity
    ''' is changed.
    ''' </summary>
    Public Sub New(ByRef dsDataSourceNEW As cemfuDataSet)
        Me.dsDataSource = dsDataSourceNEW
        Me.byTipVerbosity = enTipVerbosity.PictureAndDetails
    End Sub


    ''' <summary>
    ''' Returns the HTML for the tree control's tooltip and sets the shared tooltip's CSS class to
    ''' match the kind of tip chosen. Nodes whose tag is not a BaseNode get an empty string, and the
    ''' tooltip instance is left untouched.
    ''' </summary>
    Public Function GetToolTip(ByVal nodeadv As TreeNodeAdv, ByVal nodeControl As NodeControl) As String _
    Implements IToolTipProvider.GetToolTip
        Dim sTip As String = String.Empty
        If (nodeadv IsNot Nothing) AndAlso (nodeadv.Tag IsNot Nothing) AndAlso (TypeOf nodeadv.Tag Is BaseNode) Then
            Dim node As BaseNode = CType(nodeadv.Tag, BaseNode)
            ' Genera tooltip per icona nodo
            ' ------------------------------------------------------------------------------------------------------
            If TypeOf nodeControl Is Tree.NodeControls.NodeStateIconAdv Then
                sTip = Me.GenerateToolTipForBaseNodeIcon(node)
            End If

            ' An empty icon tip (wrong control, verbosity or node type) falls through to the text
            ' tip.
            If String.IsNullOrEmpty(sTip) Then
                ' Genera tooltip per nodo
                ' ------------------------------------------------------------------------------------------------------
                sTip = Me.GenerateToolTipForBaseNodeText(node)

                ' Text tips use the rendering helper's current CSS class, so an icon tip's white
                ' style does not carry over.
                CType(Me.GetToolTipInstance, HtmlToolTip).TooltipCssClass = BaseHtmlRenderingHelper.Current.TooltipCssClass

            Else
                ' Icon tips are shown with the "htmltooltipwhite" class.
                CType(Me.GetToolTipInstance, HtmlToolTip).TooltipCssClass = "htmltooltipwhite"

            End If
        End If

        Return sTip
    End Function

    ''' <summary>
    ''' Creates and configures the shared HtmlToolTip on the first call. Later calls return the same
    ''' instance, so the image-load handler is attached exactly once.
    ''' </summary>
    Public Function GetToolTipInstance() As ToolTip
        If (Me.tip Is Nothing) Then
            Me.tip = New HtmlToolTip()

            ' Uses the preview classes' default stylesheet, so tooltip HTML renders with the same
            ' styles as the previews.
            Me.tip.BaseStylesheet = absPreviewHTML(Of DataRow).DefaultStyleSheet

            Me.tip.UseFading = True
            Me.tip.UseAnimation = True
            Me.tip.OwnerDraw = True

            Me.tip.ShowAlways = True

            ' Routes the renderer's image requests through this provider so that "blob:" sources
            ' can be resolved from the dataset.
            AddHandler Me.tip.ImageLoad, AddressOf tip_OnImageLoad

        End If
        Return Me.tip
    End Function

#End Region

    ''' <summary>
    ''' Resolves images referenced by tooltip HTML: the global rendering helper gets first chance,
    ''' and only unhandled "blob:" sources are loaded here.
    ''' </summary>
    Private Sub tip_OnImageLoad(ByVal sender As Object, ByVal e As HtmlImageLoadEventArgs)
        ' Running the shared helper first lets it serve the sources it knows and leaves only the
        ' rest to this provider.
        BaseHtmlRenderingHelper.Current.OnImageLoad(sender, e)

        If (Not e.Handled) Then
            Dim img As Image = Nothing
            ' The prefix test is case-sensitive; any other unhandled source is left for the
            ' renderer's default handling.
            If e.Src.StartsWith("blob:") Then
                img = Me.proGetSingleResourceImage(e.Src)
            End If
            ' Supplies the image through the callback and marks the event handled, so the renderer
            ' does not try to load the source itself.
            If img IsNot Nothing Then
                e.Callback(img)
                e.Handled = True
            End If
        End If
    End Sub

End Class
End Namespace
