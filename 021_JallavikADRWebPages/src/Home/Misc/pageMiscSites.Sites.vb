' The member of pageMiscSites that its content handler calls.
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.ADR.Web.Core.Bootstrap.Base
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Enums

Namespace Home.Misc

    Partial Public Class pageMiscSites

        ''' <summary>
        ''' Appends one site of the "HomeSites" table as a half-width card of the row: its Text as
        ''' the title, linked to its Tag (the address, as in the menu tables), and its ToolTipText
        ''' as the description.
        ''' </summary>
        Protected Overridable Function proAppendSite(ByVal rowSite As DataRow, ByVal tagRow As tagBsDivRow) As Boolean
            If rowSite Is Nothing Then Return False
            Dim sText As String = If(rowSite.IsNull("Text"), String.Empty, rowSite("Text").ToString.Trim)
            Dim sUrl As String = If(rowSite.IsNull("Tag"), String.Empty, rowSite("Tag").ToString.Trim)
            Dim sDescription As String = If(rowSite.IsNull("ToolTipText"), String.Empty, rowSite("ToolTipText").ToString.Trim)

            Using tagCol As New tagBsDivRowCol({enBsColSize.col_md_6}, tagRow)
                Using tagCard As New tagDiv(tagCol, "card card-outline card-primary")
                    Using tagHeader As New tagDiv(tagCard, "card-header")
                        Using tagTitle As New tagH(3, tagHeader, "card-title")
                            If Uri.IsWellFormedUriString(sUrl, UriKind.Absolute) Then
                                Using tagLink As New tagA(New System.Uri(sUrl), tagTitle)
                                    tagLink.Tags.Append(sText, enStringContent.Dirty)
                                End Using
                            Else
                                tagTitle.Tags.Append(sText, enStringContent.Dirty)
                            End If
                        End Using
                    End Using
                    If Not String.IsNullOrEmpty(sDescription) Then
                        Using tagBody As New tagDiv(tagCard, "card-body")
                            tagBody.Tags.Append(sDescription, enStringContent.Dirty)
                        End Using
                    End If
                End Using
            End Using
            Return True
        End Function

    End Class

End Namespace
