Imports Jallavik.Framework.UI.HtmlRenderer.Core.Entities

Namespace HtmlRenderer

    ''' <summary>
    ''' Handles the link, image and stylesheet requests of the HTML controls.
    ''' </summary>
    Public Interface IBaseHtmlRenderEventSupport
        Sub OnLinkClicked(ByVal sender As Object, ByVal e As HtmlLinkClickedEventArgs)
        Sub OnImageLoad(ByVal sender As Object, ByVal e As HtmlImageLoadEventArgs)
        Sub OnStylesheetLoad(ByVal sender As Object, ByVal e As HtmlStylesheetLoadEventArgs)
    End Interface

End Namespace
