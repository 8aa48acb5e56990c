' The member of pageToolsNews that its content handler calls.
Imports Jallavik.Framework.Net.RSS
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.ADR.Web.Core.Bootstrap.Base

Namespace Home.Tools

    Partial Public Class pageToolsNews

        ''' <summary>
        ''' Appends one news item as a card: its category and title, linked to the item, its date
        ''' when it has one, and its text with the style and class attributes removed (rgx).
        ''' </summary>
        Protected Overridable Function proAppendNews(ByVal cNews As clRSSItem, ByVal tagContainer As tagBsDivContainer) As Boolean
            ' A null item adds nothing to the container and returns False.
            If cNews Is Nothing Then Return False

            Using tagCard As New tagDiv(tagContainer, "card card-outline card-info")
                Using tagHeader As New tagDiv(tagCard, "card-header")
                    Using tagTitle As New tagH(3, tagHeader, "card-title")
                        ' The category is placed before the title, so category "Norme" and title
                        ' "X" read as "Norme - X".
                        If Not String.IsNullOrEmpty(cNews.Category) Then
                            tagTitle.Tags.Append(cNews.Category & " - ", enStringContent.Dirty)
                        End If
                        ' Only a well-formed absolute link gets an anchor. An empty or relative
                        ' Link leaves the title as plain text.
                        If Uri.IsWellFormedUriString(cNews.Link, UriKind.Absolute) Then
                            Using tagLink As New tagA(New System.Uri(cNews.Link), tagTitle)
                                tagLink.Tags.Append(cNews.Title, enStringContent.Dirty)
                            End Using
                        Else
                            tagTitle.Tags.Append(cNews.Title, enStringContent.Dirty)
                        End If
                    End Using
                    ' DateTime.MinValue means the item has no date, so the date block is skipped
                    ' entirely.
                    If cNews.pubDate <> DateTime.MinValue Then
                        Using tagTools As New tagDiv(tagHeader, "card-tools text-muted")
                            tagTools.Tags.Append(cNews.pubDate.ToShortDateString, enStringContent.Dirty)
                        End Using
                    End If
                End Using
                If Not String.IsNullOrEmpty(cNews.Description) Then
                    Using tagBody As New tagDiv(tagCard, "card-body")
                        ' When rgx is set, every match is removed from the description before it
                        ' is appended. When rgx is Nothing, the text is appended unchanged. This
                        ' text is appended as Clean, while the title and date above are appended
                        ' as Dirty.
                        tagBody.Tags.Append(If(rgx Is Nothing, cNews.Description, rgx.Replace(cNews.Description, String.Empty)), enStringContent.Clean)
                    End Using
                End If
            End Using
            ' True tells the caller that a card was added.
            Return True
        End Function

    End Class

End Namespace
