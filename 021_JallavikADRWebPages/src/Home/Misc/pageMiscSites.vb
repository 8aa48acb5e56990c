' Renders the official-sites page from the locale table HomeSites, laying its rows out two per
' Bootstrap row inside a content section. Init must succeed first so that the table reference is
' captured. The content handler then reads that reference, and the header handler sets the title
' and a breadcrumb back to this same page.
Imports System.Data

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo.Attributes

Imports Jallavik.ADR.Web.Core.Bootstrap.Base
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Events
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Enums

Namespace Home.Misc

    <NAVPage("/home/misc/sites.html", "Home | Siti ufficiali", "it")>
    <NAVPage("/home/misc/sites.html", "Home | Official sites", "en")>
    Partial Public Class pageMiscSites

        Inherits pageHomeEmpty

#Region " PRIVATE PROPERTY "

        ''' <summary>
        ''' Captured by Init from the locale dataset; it stays Nothing when that table is missing,
        ''' which the content handler checks before looping.
        ''' </summary>
        Private tableSites As DataTable = Nothing

#End Region

#Region " INIT "

        ''' <summary>
        ''' Returns False when the base Init fails or the locale dataset lacks HomeSites, so the
        ''' page initialises only with its data source present.
        ''' </summary>
        Public Overrides Function Init() As Boolean
            Dim bRet As Boolean
            If MyBase.Init() Then
                If BaseApp.Current.LocaleDataSet.Tables.Contains("HomeSites") Then
                    Me.tableSites = BaseApp.Current.LocaleDataSet.Tables("HomeSites")
                    bRet = True
                Else
                    bRet = False
                End If
            Else
                bRet = False
            End If
            Return bRet
        End Function

#End Region

#Region " CONTENT "

        Private Sub pageMiscSites_GeneratingContentHeader(sender As Navajo.Core.Interfaces.INavajoTag, e As AdGeneratingContentHeaderCancelEventArgs(Of Navajo.Base.tagDiv)) Handles Me.GeneratingContentHeader
            e.Header = BaseApp.GetString("Siti ufficiali")
            ' The breadcrumb is keyed by the localized header text and points at this page's own
            ' URL on the current domain.
            e.BreadCrumbs(e.Header) = Parent.CreateDomainURL("/home/misc/sites.html", BaseApp.GetString("Visualizza i siti ufficiali"))
        End Sub

        Private Sub pageMiscSites_GeneratingContent(sender As Object, e As CancelEventArgs(Of Navajo.Base.tagDiv)) Handles Me.GeneratingContent
            Dim tagMain As Navajo.Base.tagDiv = e.Value
            If Not e.Cancel AndAlso tagMain IsNot Nothing Then
                Using tagContent As New Navajo.Base.tagSection(tagMain, "content")
                    Using tagContainer As New tagBsDivContainer(enBsDivContainerClass.container, tagContent)
                        If tableSites IsNot Nothing AndAlso tableSites.Rows.Count > 0 Then
                            Dim lastIndex As Integer = tableSites.Rows.Count - 1
                            ' Steps by two so each Bootstrap row holds a pair; with 5 rows
                            ' lastIndex is 4, giving passes at 0, 2 and 4, and the last pass has
                            ' no partner.
                            For index As Integer = 0 To lastIndex Step 2
                                Using tagRow As New tagBsDivRow(tagContainer)
                                    proAppendSite(tableSites.Rows(index), tagRow)
                                    ' Guards the odd tail by skipping the second site when index
                                    ' is already the final row.
                                    If index + 1 <= lastIndex Then
                                        proAppendSite(tableSites.Rows(index + 1), tagRow)
                                    End If
                                End Using
                            Next
                        End If
                    End Using
                End Using
            End If
        End Sub

#End Region

    End Class

End Namespace
