' Shows the items of an RSS feed, either all of them or the one chosen by the index parameter, and
' caches the fetched feed in application-wide global objects keyed by a task name. Init resolves
' the task name from the urltag parameter, reuses cached items or downloads them through
' proGetNewsFromUrlKey, then fixes the title, the description and an inclusive index range. The
' header and content handlers only read that state, so Init must run before them. Integer.MinValue
' in both bounds marks that nothing is to be shown.
Imports System.Text.RegularExpressions

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Net.RSS

Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo.Base

Imports Jallavik.ADR.Web.Core.Bootstrap.Base
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Events

Imports Jallavik.Framework.UI.Navajo.Attributes

Namespace Home.Tools

    <NAVPage("/home/tools/news.html", "Home | Notizie", "it")>
    <NAVPage("/home/tools/news.html", "Home | News", "en")>
    Partial Public Class pageToolsNews

        Inherits pageHomeEmpty

#Region " CONST "

        ''' <summary>
        ''' Task name used when no urltag parameter is given; it is also the prefix of the
        ''' global-object keys and the localized-string key that holds the feed URL.
        ''' </summary>
        Private Const TASK_NAME As String = "RSSNewsDownloader"

#End Region

#Region " PRIVATE PROPERTY "

        Private feedItems As ArrayList = Nothing
        Private rgx As Regex

        Private sFeedTitle As String = String.Empty
        Private sFeedDescription As String = String.Empty

        ''' <summary>
        ''' Inclusive bounds of the items to render; Integer.MinValue means no range was chosen, and
        ''' the content handler renders only when the lower bound is non-negative.
        ''' </summary>
        Private iIndexLower As Integer = Integer.MinValue
        Private iIndexUpper As Integer = Integer.MinValue

#End Region

#Region " PUBLIC PROPERTY "

        Public Overridable Property FeedTitle As String
            Get
                Return sFeedTitle
            End Get
            Protected Set(value As String)
                sFeedTitle = value
            End Set
        End Property

        Public Overridable Property FeedDescription As String
            Get
                Return sFeedDescription
            End Get
            Protected Set(value As String)
                sFeedDescription = value
            End Set
        End Property

        Public Overridable Property IndexLower As Integer
            Get
                Return iIndexLower
            End Get
            Protected Set(value As Integer)
                iIndexLower = value
            End Set
        End Property

        Public Overridable Property IndexUpper As Integer
            Get
                Return iIndexUpper
            End Get
            Protected Set(value As Integer)
                iIndexUpper = value
            End Set
        End Property

#End Region

#Region " INIT "

        Public Overrides Function Init() As Boolean
            Dim bRet As Boolean
            If MyBase.Init() Then
                Dim sUrlTag As String = MyBase.Parameter("urltag")
                Dim sTaskName As String = If(String.IsNullOrEmpty(sUrlTag), TASK_NAME, sUrlTag)

                ' Items cached under "{task}.Items" are reused; a missing entry or one that is not
                ' an ArrayList falls back to a fresh download, which also refills the cache.
                Dim oItems As Object = BaseApp.Current.GlobalObject(String.Format("{0}.Items", sTaskName))
                Me.feedItems = If(oItems IsNot Nothing AndAlso TypeOf oItems Is ArrayList, DirectCast(oItems, ArrayList), Nothing)
                If Me.feedItems Is Nothing Then
                    Me.feedItems = proGetNewsFromUrlKey(sTaskName)
                End If

                If Me.feedItems IsNot Nothing AndAlso Me.feedItems.Count > 0 Then
                    Dim oFeedTitle As Object = BaseApp.Current.GlobalObject(String.Format("{0}.Title", sTaskName))
                    Dim oFeedDescription As Object = BaseApp.Current.GlobalObject(String.Format("{0}.Description", sTaskName))

                    Me.FeedTitle = If(oFeedTitle Is Nothing, BaseApp.GetString("Notizie"), oFeedTitle.ToString)
                    Me.FeedDescription = If(oFeedDescription Is Nothing, BaseApp.GetString("Sito ufficiale"), oFeedDescription.ToString)

                    ' Matches a style or class attribute with its quoted value inside a tag: the
                    ' lookbehind requires an unclosed '<' before it and the backreference closes
                    ' on the same quote character, so in <p class='a' id='b'> it matches the text
                    ' class='a' with its leading space.
                    Me.rgx = New Regex("(?<=<[^<>]+)\s+(?:style|class)\s*=\s*([""']).*?\1")

                    Dim sIndex As String = MyBase.Parameter("index")
                    ' IsNumeric also accepts non-integer numbers, which CInt rounds to the nearest
                    ' Integer. A value too large for Integer overflows and becomes -1, and any
                    ' index outside 0..Count-1 leaves both bounds at Integer.MinValue, so nothing
                    ' is shown.
                    If Not String.IsNullOrEmpty(sIndex) AndAlso IsNumeric(sIndex) Then
                        ' viene richiesta solo una notizia specifica
                        Dim iIndex As Integer = -1
                        Try
                            iIndex = CInt(sIndex)
                        Catch ex As OverflowException
                            iIndex = -1
                        End Try
                        If iIndex >= 0 AndAlso iIndex < Me.feedItems.Count Then
                            Me.IndexLower = iIndex
                            Me.IndexUpper = iIndex
                        End If
                    Else
                        ' devono essere estratte tutte le notizie
                        Me.IndexLower = 0
                        Me.IndexUpper = Me.feedItems.Count - 1
                    End If

                    ' Runs for both single and full ranges; after an invalid index the bounds are
                    ' still Integer.MinValue and the range check in proMarkAsRead skips its loop.
                    proMarkAsRead(Me.IndexLower, Me.IndexUpper)
                Else
                    Me.FeedTitle = BaseApp.GetString("Nessuna notizia presente")
                    Me.FeedDescription = String.Empty
                    Me.IndexLower = Integer.MinValue
                    Me.IndexUpper = Integer.MinValue
                End If

                ' Returns False only when the base Init fails; an empty or unavailable feed still
                ' returns True, so the page renders with the "no news" title and an empty body.
                bRet = True
            Else
                bRet = False
            End If
            Return bRet
        End Function

#End Region

#Region " CONTENT "

        Private Sub pageToolsNews_GeneratingContentHeader(sender As Navajo.Core.Interfaces.INavajoTag, e As AdGeneratingContentHeaderCancelEventArgs(Of Navajo.Base.tagDiv)) Handles Me.GeneratingContentHeader
            e.Header = Me.FeedTitle
            e.SubHeader = Me.FeedDescription
            ' The breadcrumb key is the fixed text News rather than a localized string, and it
            ' always links to the full list.
            e.BreadCrumbs("News") = Parent.CreateDomainURL("/home/tools/news.html", BaseApp.GetString("Visualizza tutte le notizie"))
        End Sub

        Private Sub pageToolsNews_GeneratingContent(sender As Object, e As CancelEventArgs(Of Navajo.Base.tagDiv)) Handles Me.GeneratingContent
            Dim tagMain As Navajo.Base.tagDiv = e.Value
            If Not e.Cancel AndAlso tagMain IsNot Nothing Then
                Using tagContent As New Navajo.Base.tagSection(tagMain, "content")
                    Using tagContainer As New tagBsDivContainer(enBsDivContainerClass.container, tagContent)
                        If Me.feedItems IsNot Nothing AndAlso Me.feedItems.Count > 0 AndAlso Me.IndexLower >= 0 Then
                            ' Both bounds are inclusive, so a single requested item gives one pass
                            ' and the full range gives Count passes.
                            For index As Integer = Me.IndexLower To Me.IndexUpper
                                proAppendNews(CType(Me.feedItems(index), clRSSItem), tagContainer)
                            Next
                        End If
                    End Using
                End Using
            End If
        End Sub

#End Region

#Region " FEED DATA "

        ''' <summary>
        ''' Uses sUrlKey as a localized-string key to obtain the feed URL, then stores the title,
        ''' description, link and items as global objects under that key. Any exception returns
        ''' Nothing and leaves no items stored, so the next request tries the download again.
        ''' </summary>
        Protected Function proGetNewsFromUrlKey(sUrlKey As String) As ArrayList
            Dim rRet As ArrayList
            Try
                Dim sUrl As String = BaseApp.GetString(sUrlKey)
                Dim oChannel As New clRSSChannel(sUrl)

                BaseApp.Current.GlobalObject(String.Format("{0}.Title", sUrlKey)) = oChannel.Title
                BaseApp.Current.GlobalObject(String.Format("{0}.Description", sUrlKey)) = oChannel.Description
                BaseApp.Current.GlobalObject(String.Format("{0}.Link", sUrlKey)) = oChannel.Link

                rRet = oChannel.GetChannelItems
                BaseApp.Current.GlobalObject(String.Format("{0}.Items", sUrlKey)) = rRet
            Catch ex As Exception
                rRet = Nothing
            End Try
            Return rRet
        End Function

        Protected Sub proMarkAsRead(iLowerIndex As Integer, iUpperIndex As Integer)
            ' Acts only when the whole range lies within the item list, so Integer.MinValue bounds
            ' fall through without touching any item.
            If iLowerIndex >= 0 AndAlso iUpperIndex < Me.feedItems.Count Then
                For index As Integer = iLowerIndex To iUpperIndex
                    Dim oItem As clRSSItem = CType(Me.feedItems(index), clRSSItem)
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
