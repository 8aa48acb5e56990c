' Builds the content of a test page, marked by NAVPage with the path "/test.html", by handling
' GeneratingContent and filling the supplied container: a title block with a beer icon and a
' heading, a raw clearfix div, then a lead paragraph.
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework

<NAVPage("/test.html", "Pagina di prova")>
Public Class pageTest
    Inherits Home.pageHomeEmpty

#Region " Gestione pagina "

    Private Sub pageTest_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv)) Handles Me.GeneratingContent

        Dim cThis = e.Value

        ' A cancelled event or a missing container leaves the page empty.
        If e.Cancel OrElse cThis Is Nothing Then Return

        With cThis

            ' Each tag gets its parent in its constructor, so the nested Using blocks mirror the
            ' HTML nesting.
            Using ct_title = New tagDiv(cThis, "page-title")

                Using ct_h = New tagH(1, ct_title)

                    ' The empty Using block creates the icon inside the heading before the heading
                    ' text is appended.
                    Using New tagGnFAwesome(enSymbolsAwesome.fa_beer, ct_h) : End Using

                    ct_h.Tags.Append("Bootstrap starter template")

                End Using

            End Using

            ' Raw markup goes straight into the container's tag list, between the title and the
            ' body.
            .Tags.Append("<div class=""clearfix""></div>")

            Using ct_div = New tagDiv(cThis)

                Using ct_p = New tagP(ct_div, "lead")

                    ct_p.Tags.Append("Use this document as a way to quickly start any new project.<br> All you get is this text and a mostly barebones HTML document.")

                End Using

            End Using

        End With

    End Sub


#End Region


End Class
