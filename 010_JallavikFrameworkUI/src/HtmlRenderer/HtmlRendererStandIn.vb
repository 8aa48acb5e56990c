' Stand-in for the HTML Renderer library (the HtmlPanel and HtmlToolTip controls under
' Jallavik.Framework.UI.HtmlRenderer): a small working replacement written for this project. HtmlPanel
' lays out the text and links of the HTML through the WebBrowser stand-in's page view (stubs/WebBrowser);
' a click on a link raises LinkClicked, and a link no handler takes opens in the system's browser, as the
' library does. It raises no image or stylesheet requests, as it loads none; HtmlToolTip shows the text
' of the HTML. The controls' events and arguments are those its callers use.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace HtmlRenderer.Core.Entities

    ''' <summary>
    ''' A link of the HTML was clicked.
    ''' </summary>
    Public Class HtmlLinkClickedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal sLink As String)
            Me.Link = sLink
        End Sub

        ''' <summary>
        ''' The link's href.
        ''' </summary>
        Public ReadOnly Property Link As String

        ''' <summary>
        ''' Set when the link was handled.
        ''' </summary>
        Public Property Handled As Boolean
    End Class

    ''' <summary>
    ''' An image of the HTML is asked for.
    ''' </summary>
    Public Class HtmlImageLoadEventArgs
        Inherits EventArgs

        Private ReadOnly delCallback As Action(Of Image)

        Public Sub New(ByVal sSrc As String, ByVal delCallbackNEW As Action(Of Image))
            Me.Src = sSrc
            delCallback = delCallbackNEW
        End Sub

        ''' <summary>
        ''' The image's src.
        ''' </summary>
        Public ReadOnly Property Src As String

        ''' <summary>
        ''' Set when the image was given through Callback.
        ''' </summary>
        Public Property Handled As Boolean

        ''' <summary>
        ''' Hands the image to the control.
        ''' </summary>
        Public Sub Callback(ByVal img As Image)
            If delCallback IsNot Nothing Then delCallback(img)
        End Sub
    End Class

    ''' <summary>
    ''' A stylesheet of the HTML is asked for.
    ''' </summary>
    Public Class HtmlStylesheetLoadEventArgs
        Inherits EventArgs

        Public Sub New(ByVal sSrc As String)
            Me.Src = sSrc
        End Sub

        ''' <summary>
        ''' The stylesheet's href.
        ''' </summary>
        Public ReadOnly Property Src As String

        ''' <summary>
        ''' The stylesheet's text, set by the handler.
        ''' </summary>
        Public Property SetStyleSheet As String
    End Class

End Namespace

Namespace HtmlRenderer.WinForms

    ''' <summary>
    ''' Shows an HTML document: its text and links.
    ''' </summary>
    Public Class HtmlPanel
        Inherits WebBrowserStandIn.HtmlView

        Public Event LinkClicked As EventHandler(Of Core.Entities.HtmlLinkClickedEventArgs)
        Public Event ImageLoad As EventHandler(Of Core.Entities.HtmlImageLoadEventArgs)
        Public Event StylesheetLoad As EventHandler(Of Core.Entities.HtmlStylesheetLoadEventArgs)

        Public Sub New()
            MyBase.New()
            Me.BackColor = SystemColors.Control
        End Sub

        ''' <summary>
        ''' The CSS applied to every document (kept, not applied).
        ''' </summary>
        <DefaultValue(CStr(Nothing))>
        Public Property BaseStylesheet As String

        ''' <summary>
        ''' The HTML shown.
        ''' </summary>
        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                Me.Html = value
            End Set
        End Property

        ''' <summary>
        ''' The text of the HTML: tags left out, line breaks kept, entities decoded.
        ''' </summary>
        Public ReadOnly Property PlainText As String
            Get
                Return HtmlToText(Me.Text)
            End Get
        End Property

        ''' <summary>
        ''' Whether the text can be selected and copied (Ctrl+A, Ctrl+C).
        ''' </summary>
        Public Property IsSelectionEnabled As Boolean = True

        ''' <summary>
        ''' The container of the document, which handles the keys of selection and copy.
        ''' </summary>
        Protected ReadOnly _htmlContainer As New HtmlContainer(Me)

        Friend Shared Function HtmlToText(ByVal sHtml As String) As String
            If String.IsNullOrEmpty(sHtml) Then Return String.Empty
            Dim s As String = Regex.Replace(sHtml, "<(script|style)[^>]*>.*?</\1>", String.Empty, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "<\s*(br|/p|/div|/li|/tr|/h[1-6])\s*/?>", vbCrLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]+>", String.Empty)
            Return System.Net.WebUtility.HtmlDecode(s).Trim()
        End Function

        ''' <summary>A link no handler took opens in the system's browser.</summary>
        Protected Overrides Sub OnLinkClick(ByVal link As WebBrowserStandIn.HtmlView.LinkTarget)
            If String.IsNullOrEmpty(link.Href) Then Return
            Dim e As New Core.Entities.HtmlLinkClickedEventArgs(link.Href)
            Me.OnLinkClicked(e)
            If Not e.Handled AndAlso Not link.Href.StartsWith("#") Then
                Try
                    Process.Start(link.Href)
                Catch ex As Exception
                    Trace.WriteLine(ex.Message)
                End Try
            End If
        End Sub

        Protected Overridable Sub OnLinkClicked(ByVal e As Core.Entities.HtmlLinkClickedEventArgs)
            RaiseEvent LinkClicked(Me, e)
        End Sub

        Protected Overridable Sub OnImageLoad(ByVal e As Core.Entities.HtmlImageLoadEventArgs)
            RaiseEvent ImageLoad(Me, e)
        End Sub

        Protected Overridable Sub OnStylesheetLoad(ByVal e As Core.Entities.HtmlStylesheetLoadEventArgs)
            RaiseEvent StylesheetLoad(Me, e)
        End Sub

    End Class

    ''' <summary>
    ''' The document of an HtmlPanel: Ctrl+A selects its whole text, Ctrl+C copies the selection
    ''' (this stand-in selects the text only as a whole) to the clipboard.
    ''' </summary>
    Public Class HtmlContainer

        Private ReadOnly panOwner As HtmlPanel
        Private boAllSelected As Boolean

        Public Sub New(ByVal panOwnerNEW As HtmlPanel)
            panOwner = panOwnerNEW
        End Sub

        Public Sub HandleKeyDown(ByVal parent As Control, ByVal e As KeyEventArgs)
            If Not panOwner.IsSelectionEnabled OrElse Not e.Control Then Return
            If e.KeyCode = Keys.A Then
                boAllSelected = True
            ElseIf e.KeyCode = Keys.C AndAlso boAllSelected AndAlso Not String.IsNullOrEmpty(panOwner.PlainText) Then
                Clipboard.SetText(panOwner.PlainText)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' A tooltip whose text is HTML; shows the text of the HTML.
    ''' </summary>
    Public Class HtmlToolTip
        Inherits ToolTip

        Public Event ImageLoad As EventHandler(Of Core.Entities.HtmlImageLoadEventArgs)
        Public Event LinkClicked As EventHandler(Of Core.Entities.HtmlLinkClickedEventArgs)
        Public Event StylesheetLoad As EventHandler(Of Core.Entities.HtmlStylesheetLoadEventArgs)

        ''' <summary>
        ''' The CSS applied to every tooltip (kept, not applied).
        ''' </summary>
        Public Property BaseStylesheet As String

        ''' <summary>
        ''' The CSS class of the tooltip's box (kept, not applied).
        ''' </summary>
        Public Property TooltipCssClass As String = "htmltooltip"

        ''' <summary>
        ''' Shows the text of the HTML next to the control.
        ''' </summary>
        Public Overloads Sub Show(ByVal sHtml As String, ByVal win As IWin32Window, ByVal pt As Point)
            MyBase.Show(HtmlPanel.HtmlToText(sHtml), win, pt)
        End Sub

        Public Overloads Sub SetToolTip(ByVal ctl As Control, ByVal sHtml As String)
            MyBase.SetToolTip(ctl, HtmlPanel.HtmlToText(sHtml))
        End Sub

    End Class

End Namespace
