' Supplies HTML tooltips for the nodes of an Aga TreeViewAdv. GetToolTip checks that the node's
' Tag is a BaseNode. It tries an icon tooltip when the pointer is over the state-icon control, and
' otherwise falls back to the node's text tooltip, which is cached on the node per verbosity
' level. It also sets the CSS class on a single HtmlToolTip instance, which is created lazily and
' shared by all nodes. That instance sends its image requests to tip_OnImageLoad: the host helper
' gets them first, and unhandled "blob:" sources are resolved here. The LoadingBlob event keeps
' its handlers in an EventHandlerList that is also created on demand.
Option Explicit On
Option Strict On
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Controls.ProgressBars.ProgressDialog
Imports Jallavik.ADR.Entities.Main
Imports Aga.Controls
Imports System
Imports Jallavik.Framework.UI.HtmlRenderer
Imports System.ComponentModel
Imports Jallavik.ADR.Core.UI.Tree
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.App
Namespace Core.UI
    ''' <summary>
    ''' Classe per la gestione e creazione del Tip (TollTip) del Tree (dati Schedario)
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clToolTipProvider
        Implements Aga.Controls.Tree.IToolTipProviderExtended


        ''' <summary>
        ''' The handlers are kept in the Events list under the "LoadingBlob" key rather than in a
        ''' delegate field. This is why the accessors below read and write that list.
        ''' </summary>
        Public Custom Event LoadingBlob As EventHandler(Of Framework.CancelEventArgs(Of Guid))
            AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Guid)))
                ' The first handler is registered through Events.AddHandler. Later handlers are
                ' combined with the stored delegate and written back under the same key.
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of Guid)) = DirectCast(Events("LoadingBlob"), EventHandler(Of Framework.CancelEventArgs(Of Guid)))
                If d Is Nothing Then
                    Events.AddHandler("LoadingBlob", value)
                Else
                    Events("LoadingBlob") = DirectCast([Delegate].Combine(d, value), EventHandler(Of Framework.CancelEventArgs(Of Guid)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Guid)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of Guid)) = DirectCast(Events("LoadingBlob"), EventHandler(Of Framework.CancelEventArgs(Of Guid)))
                If d Is Nothing Then
                    Events.RemoveHandler("LoadingBlob", value)
                Else
                    ' Removing a handler that was never added leaves the stored delegate
                    ' unchanged, since Delegate.Remove returns the original in that case.
                    Events("LoadingBlob") = DirectCast([Delegate].Remove(d, value), EventHandler(Of Framework.CancelEventArgs(Of Guid)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Guid))
                ' Raising with no handlers stored does nothing, so callers need no null check of
                ' their own.
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of Guid)) = DirectCast(Events("LoadingBlob"), EventHandler(Of Framework.CancelEventArgs(Of Guid)))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event


        ''' <summary>
        ''' Lista dei contesti da monitorare (eventhandler)
        ''' </summary>
        ''' <remarks></remarks>
        Private cEvents As System.ComponentModel.EventHandlerList = Nothing


        ''' <summary>
        ''' Lista dei contesti da monitorare (eventhandler)
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overridable ReadOnly Property Events() As System.ComponentModel.EventHandlerList
            Get
                ' The list is created on first access. OnLoadingBlob tests cEvents directly so
                ' that merely checking for handlers does not create it.
                If (cEvents Is Nothing) Then
                    cEvents = New System.ComponentModel.EventHandlerList()
                End If
                Return cEvents
            End Get
        End Property

        ''' <summary>
        ''' Lancia l'evento di Loading di un blob in archivio
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overridable Function OnLoadingBlob(ByVal gGUID As Guid) As Boolean
            ' Returns False when no handler is attached. Otherwise it returns True unless a
            ' handler set Cancel, so a single handler that cancels makes the result False.
            Dim bolRet As Boolean = False
            If (cEvents IsNot Nothing AndAlso Events("LoadingBlob") IsNot Nothing) Then
                Dim e As New Framework.CancelEventArgs(Of Guid)(gGUID)
                e.Cancel = False
                RaiseEvent LoadingBlob(Me, e)
                bolRet = (Not e.Cancel)
            End If
            Return bolRet
        End Function
        ''' <summary>
        ''' Created once by GetToolTipInstance and shared by every node, so its CSS class reflects
        ''' whichever tooltip was generated last.
        ''' </summary>
        Private tip As Framework.UI.HtmlRenderer.WinForms.HtmlToolTip = Nothing

        Private cContext As adrman

        ''' <summary>
        ''' Defaults to PictureAndDetails in the constructor. It selects which cached entry of
        ''' node.ToolTip is read and written.
        ''' </summary>
        Private byTipVerbosity As enTipVerbosity

        ''' <summary>
        ''' Riferimento al Context degli adr's
        ''' </summary>
        Public Overridable Property Context() As adrman
            Get
                Return cContext
            End Get
            Protected Set(ByVal value As adrman)
                cContext = value
            End Set
        End Property

        Public Overridable Property TipVerbosity() As enTipVerbosity
            Get
                Return byTipVerbosity
            End Get
            Set(ByVal value As enTipVerbosity)
                byTipVerbosity = value
            End Set
        End Property

        Public Overridable Function GenerateToolTipForBaseNodeIcon(ByRef node As BaseNode) As String
            Dim sToolTip As String = String.Empty

            If node IsNot Nothing AndAlso node.Parent IsNot Nothing Then
                Select Case Me.TipVerbosity
                    Case enTipVerbosity.None
                    Case Else
                End Select
            End If
            Return sToolTip
        End Function

        ''' <summary>
        ''' Genera il tooltip per un nodo
        ''' </summary>
        ''' <param name="node">nodo corrente (riferimento al treenode)</param>
        ''' <returns>string html del tooltip da creare per il nodo in oggetto</returns>
        ''' <remarks></remarks>
        Public Overridable Function GenerateToolTipForBaseNodeText(ByRef node As BaseNode) As String
            Dim sToolTip As String = String.Empty

            ' Root nodes (no Parent) and any verbosity whose value is 0 return an empty string
            ' without touching the node's cache.
            If node IsNot Nothing AndAlso node.Parent IsNot Nothing AndAlso 0 <> Me.TipVerbosity Then
                Try
                    ' node.ToolTip acts as a per-verbosity cache. A folder with no text of its own
                    ' falls back to its Current item.
                    sToolTip = node.ToolTip(Me.TipVerbosity)

                    ' An empty result on a NodeFolder falls back to the tooltip of its Current
                    ' item at the same verbosity.
                    If String.IsNullOrEmpty(sToolTip) AndAlso TypeOf node Is Tree.Nodes.NodeFolder Then
                        sToolTip = CType(node, Tree.Nodes.NodeFolder).Current.ToolTip(Me.TipVerbosity)
                    End If

                Catch ex As Exception
                    ' Any failure while reading, including from the Current lookup, yields an
                    ' empty tooltip rather than an exception in the tree's hover handling.
                    sToolTip = String.Empty

                Finally
                    ' The Finally block writes the result back into the node's cache for this
                    ' verbosity. A folder therefore stores the text taken from its Current item,
                    ' and a failed lookup stores an empty string.
                    node.ToolTip(Me.TipVerbosity) = sToolTip
                End Try
            End If

            Return sToolTip
        End Function

        ''' <summary>
        ''' Libera completamente il risorse ToolTip provider
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Clear()

            ' Only the picture cache is emptied. The tooltip instance, blob manager and event list
            ' are kept.
            If dicPictures IsNot Nothing Then
                dicPictures.Clear()
            End If

        End Sub

        ''' <summary>
        ''' Interfaccia pubblica del BLOB manager
        ''' </summary>
        ''' <remarks></remarks>
        Protected ReadOnly Property Blob() As Framework.Core.clBLOBMan
            Get
                ' The blob manager is created on first use and then reused for the lifetime of
                ' this provider.
                If cBlob Is Nothing Then
                    cBlob = New Framework.Core.clBLOBMan
                End If
                Return cBlob
            End Get
        End Property

        Private cBlob As Framework.Core.clBLOBMan

        Private dicPictures As Dictionary(Of String, System.Drawing.Image)
        Protected Overridable ReadOnly Property Pictures() As Dictionary(Of String, System.Drawing.Image)
            Get
                If dicPictures Is Nothing Then
                    ' The cache is created on first access with an initial capacity of 10, keyed
                    ' by string.
                    dicPictures = New Dictionary(Of String, System.Drawing.Image)(10)
                End If

                Return dicPictures
            End Get
        End Property

        Protected Overridable Function proGetSingleResourceImage(ByVal sSrc As String) As System.Drawing.Image
            Dim imgRet As System.Drawing.Image = Nothing

            Try
            Finally
                If imgRet Is Nothing Then
                    ' When the Try block produced no image, the first picture of the 32x32 icon
                    ' library is returned, so callers never receive Nothing.
                    imgRet = absIconManager.Current.Library(enIconSize.Size32x32).Images(0)
                End If
            End Try

            Return imgRet
        End Function

        ''' <summary>
        ''' Each image reference inside the tooltip HTML comes through here. The rendering helper
        ''' gets first chance, and this provider acts only when the helper left e.Handled False.
        ''' </summary>
        Private Sub tip_OnImageLoad(ByVal sender As Object, ByVal e As Framework.UI.HtmlRenderer.Core.Entities.HtmlImageLoadEventArgs)
            'Lancia l'eventuale mapping in instanza
            BaseHtmlRenderingHelper.Current.OnImageLoad(sender, e)

            'Se non gestito dall'host application
            If Not e.Handled Then
                'Legge l'immagine da BLOB
                Dim imgBlob As System.Drawing.Image = Nothing

                'src="blob:{PQ3ZW13QS0-ZTBmOC00YS0tOUQ3WlmViMWI0In0="
                If e.Src.StartsWith("blob:") Then
                    ' Only sources with the "blob:" prefix are resolved here. Any other unhandled
                    ' source is left for the renderer's default loading.
                    imgBlob = proGetSingleResourceImage(e.Src)
                End If

                'Se gestito passo la risorsa restituendo alla libreria 
                'di visualizzazione il riferimento dell'immagine
                If imgBlob IsNot Nothing Then
                    ' The image reaches the renderer through the callback. Setting Handled then
                    ' marks the request as served.
                    e.Callback(imgBlob)
                    e.Handled = True
                End If

            End If
        End Sub

        ''' <summary>
        ''' The ByRef parameter is only read. Reassigning the caller's variable later does not
        ''' change the context held here.
        ''' </summary>
        Public Sub New(ByRef cContextNEW As adrman)
            MyBase.New()

            cContext = cContextNEW
            ' Text tooltips are enabled from construction, because this level is non-zero unless
            ' changed.
            Me.byTipVerbosity = enTipVerbosity.PictureAndDetails

        End Sub

        ''' <summary>
        ''' Genera il tooltip per la tree view
        ''' </summary>
        ''' <returns>string html del tooltip da creare per il nodo in oggetto</returns>
        ''' <remarks></remarks>
        Public Function GetToolTip(ByVal nodeadv As Aga.Controls.Tree.TreeNodeAdv, ByVal nodeControl As Aga.Controls.Tree.NodeControls.NodeControl) As String Implements Aga.Controls.Tree.IToolTipProvider.GetToolTip
            Dim strToolTip As String = String.Empty

            ' Nodes whose Tag is missing or is not a BaseNode get an empty string, which shows no
            ' tooltip.
            If nodeadv IsNot Nothing AndAlso nodeadv.Tag IsNot Nothing AndAlso TypeOf nodeadv.Tag Is BaseNode Then
                Dim node As BaseNode = CType(nodeadv.Tag, BaseNode)

                ' The icon tooltip is tried only when the pointer is over the state-icon control.
                ' Every other control goes straight to the text tooltip.
                If nodeControl IsNot Nothing AndAlso TypeOf nodeControl Is Tree.NodeControls.NodeStateIconAdv Then
                    strToolTip = Me.GenerateToolTipForBaseNodeIcon(node)
                End If

                If String.IsNullOrEmpty(strToolTip) Then
                    strToolTip = Me.GenerateToolTipForBaseNodeText(node)

                    ' The CSS class is set on the shared instance before the text is returned, so
                    ' the HTML is rendered with the class that matches the tooltip just generated:
                    ' the helper's class for text and "htmltooltipwhite" for icon tooltips.
                    CType(Me.GetToolTipInstance, Framework.UI.HtmlRenderer.WinForms.HtmlToolTip).TooltipCssClass = BaseHtmlRenderingHelper.Current.TooltipCssClass
                Else
                    CType(Me.GetToolTipInstance, Framework.UI.HtmlRenderer.WinForms.HtmlToolTip).TooltipCssClass = "htmltooltipwhite"
                End If

            End If
            Return strToolTip
        End Function

        ''' <summary>
        ''' Istanza del tooltip implementato fornito nel grado di restituire le dimensioni finali del ToolTip prima del display.
        ''' </summary>
        Public Function GetToolTipInstance() As System.Windows.Forms.ToolTip Implements Aga.Controls.Tree.IToolTipProviderExtended.GetToolTip
            ' The instance is built and the ImageLoad handler is attached only on the first call,
            ' so the handler is never attached twice.
            If tip Is Nothing Then
                tip = New Framework.UI.HtmlRenderer.WinForms.HtmlToolTip

                ' The base stylesheet comes from the application string resources under
                ' "nodetooltip". It is read once, when the instance is created.
                tip.BaseStylesheet = BaseApp.GetString("nodetooltip")

                With tip
                    .UseFading = True
                    .UseAnimation = True
                    ' OwnerDraw is turned on so that the HtmlToolTip can render the HTML itself
                    ' rather than show plain text.
                    .OwnerDraw = True
                    .ShowAlways = True
                End With

                AddHandler tip.ImageLoad, AddressOf tip_OnImageLoad
            End If

            Return tip
        End Function
    End Class
End Namespace
