' Defines two home pages. pageHomeNews shows RSS items read from the application's global objects
' under keys built from TASK_NAME. Its Init reads the items, the channel title and the
' description, then picks an inclusive index range: either one item chosen by the index parameter
' or all of them. The content handler renders that range, and proMarkAsRead walks the same range.
' pageHomeSites only takes the HomeSites table from the locale data set and fails Init when that
' table is absent.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Net.RSS
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports System.Text.RegularExpressions

Namespace Home
#Region " Page "

    ''' <summary> Pagina "Home/News.html"
    ''' </summary>
    <NAVPageAttribute("/home/news.html", "Home | Notizie", "it"),
    NAVPageAttribute("/home/news.html", "Home | News", "en")>
    Partial Public Class pageHomeNews
        Inherits pageHomeEmpty

#Region " Declarations "

        ''' <summary>
        ''' Prefix of the global object keys: RSSNewsDownloader.Items, RSSNewsDownloader.Title and
        ''' RSSNewsDownloader.Description.
        ''' </summary>
        Private Const TASK_NAME As String = "RSSNewsDownloader"

#End Region

#Region " Propertys "

        ''' <summary> News in memoria </summary>
        Private feedItems As ArrayList = Nothing

        ''' <summary> Espressione regolare per la rimozione dello stile dalle news </summary>
        Private rgx As Regex = Nothing

        Private sFeedTitle As String = String.Empty

        Public Overridable Property FeedTitle As String
            Get
                Return sFeedTitle
            End Get
            Protected Set(value As String)
                sFeedTitle = value
            End Set
        End Property

        Private sFeedDescription As String = String.Empty

        Public Overridable Property FeedDescription As String
            Get
                Return sFeedDescription
            End Get
            Protected Set(value As String)
                sFeedDescription = value
            End Set
        End Property

        ''' <summary>
        ''' Integer.MinValue here means nothing to show. The content handler and proMarkAsRead act
        ''' only once IndexLower is 0 or more.
        ''' </summary>
        Private iIndexLower As Integer = Integer.MinValue

        Public Overridable Property IndexLower As Integer
            Get
                Return iIndexLower
            End Get
            Protected Set(value As Integer)
                iIndexLower = value
            End Set
        End Property

        Private iIndexUpper As Integer = Integer.MinValue

        Public Overridable Property IndexUpper As Integer
            Get
                Return iIndexUpper
            End Get
            Protected Set(value As Integer)
                iIndexUpper = value
            End Set
        End Property

#End Region

#Region " Constructor "

        Public Sub New()
            MyBase.New
            ' 
        End Sub

#End Region

#Region " Methods "

        Public Overrides Function Init() As Boolean
            ' Global data that is missing or not an ArrayList leaves feedItems Nothing and goes to
            ' the empty-feed branch, which still returns True.
            If MyBase.Init Then
                ' 
                ' Prende le notizie
                ' 
                Dim feedData As Object = BaseApp.Current.GlobalObject(String.Format("{0}.Items", TASK_NAME))
                ' 
                Me.feedItems = If((feedData Is Nothing), Nothing, If(TypeOf feedData Is ArrayList, DirectCast(feedData, ArrayList), Nothing))
                ' 
                ' Verifica la presenza di notizie da mostrare
                ' 
                If (Me.feedItems IsNot Nothing) AndAlso (Me.feedItems.Count > 0) Then : Dim objTitle As Object = BaseApp.Current.GlobalObject(String.Format("{0}.Title", TASK_NAME))
                    Dim objDescription As Object = BaseApp.Current.GlobalObject(String.Format("{0}.Description", TASK_NAME))
                    ' 
                    ' Imposto il titolo del canale e la descrizione delle notizie
                    ' 
                    Me.FeedTitle = If((objTitle Is Nothing), BaseApp.GetString("Notizie"), objTitle.ToString)
                    ' Missing channel data falls back to localized defaults; any stored object is
                    ' used through its ToString.
                    Me.FeedDescription = If((objDescription Is Nothing), BaseApp.GetString("Sito ufficiale"), objDescription.ToString)
                    ' Matches a style or class attribute inside a tag. The lookbehind requires an
                    ' unclosed '<' before it, and \1 ends the value with the same quote that
                    ' opened it. So in <p class="a b" id="c"> it matches ' class="a b"' and leaves
                    ' id alone.
                    Me.rgx = New Regex("(?<=<[^<>]+)\s+(?:style|class)\s*=\s*([""']).*?\1")
                    ' 
                    ' Prende i parametri
                    ' 
                    Dim requestIndex As String = Me.Parameter("index")
                    ' 
                    If (Not (String.IsNullOrEmpty(requestIndex))) AndAlso (IsNumeric(requestIndex)) Then : Dim iIndex As Integer = -1
                        ' IsNumeric accepts strings beyond Integer range, so CInt can overflow.
                        ' That case becomes -1 and is then rejected by the range check.
                        Try
                            iIndex = CInt(requestIndex)
                        Catch ex As OverflowException
                            iIndex = -1
                        End Try
                        ' 
                        ' Verifica la presenza della notizia in memoria e setta gli indici per la visualizzazione di una sola notizia
                        ' 
                        If (iIndex >= 0) AndAlso (iIndex < Me.feedItems.Count) Then
                            ' Only 0 to Count-1 selects a single item. With 5 items, index=7
                            ' leaves both indices at their Integer.MinValue initial values, so
                            ' nothing is shown.
                            Me.IndexLower = iIndex
                            Me.IndexUpper = iIndex
                        End If
                    Else
                        ' 
                        ' Setta gli indici per la visualizzazione di tutte di tutte le notizie
                        ' 
                        Me.IndexLower = 0
                        ' A missing or non-numeric index selects every item; 5 items give the
                        ' range 0 to 4.
                        Me.IndexUpper = Me.feedItems.Count - 1
                    End If
                    ' 
                    ' Segna come lette le notizie già richieste
                    ' 
                    Me.proMarkAsRead(Me.IndexLower, Me.IndexUpper)
                Else
                    ' 
                    ' Imposta il titolo e la descrizione con parametri vuoti
                    ' 
                    Me.FeedTitle = BaseApp.GetString("Nessuna notizia presente")
                    Me.FeedDescription = String.Empty
                    '
                    Me.IndexLower = Integer.MinValue
                    ' An empty feed resets both indices to Integer.MinValue, so the content
                    ' handler and proMarkAsRead skip it.
                    Me.IndexUpper = Integer.MinValue
                End If
                '
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary> Generazione del contenuto del pannello centrale </summary>
        Private Sub pageHomeNews_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv)) Handles Me.GeneratingContent
            ' The feed is rendered only into a container that is neither cancelled nor Nothing.
            Dim divMain As tagDiv = e.Value
            '
            If (Not e.Cancel) AndAlso (divMain IsNot Nothing) Then
                ' 
                ' Titolo
                ' 
                Using New tagGnDivPageTitle(divMain, Me.FeedTitle, Me.FeedDescription)
                    '
                End Using
                divMain.Tags.Append("<div class=""clearfix""></div>", enStringContent.Clean)
                ' 
                ' Genera le notizie
                ' 
                If (Me.feedItems IsNot Nothing) AndAlso (Me.feedItems.Count > 0) AndAlso (Me.IndexLower >= 0) Then
                    ' Each item must be a clRSSItem and e.Value a tagBsDivContainer, or DirectCast
                    ' throws InvalidCastException. The range is inclusive, so with both indices at
                    ' 3 exactly one item is rendered.
                    For iIndex As Integer = Me.IndexLower To Me.IndexUpper : Dim feedItem As clRSSItem = DirectCast(Me.feedItems(iIndex), clRSSItem)
                        ' 
                        Call proAppendNews(feedItem, DirectCast(divMain, tagBsDivContainer))
                    Next
                End If
            End If
        End Sub

        ''' <summary> Segna una o più notizie come lette </summary>
        Protected Sub proMarkAsRead(iLowerIndex As Integer, iUpperIndex As Integer)
            ' The guard keeps the loop inside feedItems, and a lower index of Integer.MinValue
            ' skips it. feedItems must not be Nothing here; Init calls this only for a non-empty
            ' feed.
            If (iLowerIndex >= 0) AndAlso (iUpperIndex < Me.feedItems.Count) Then
                For iIndex As Integer = iLowerIndex To iUpperIndex : Dim feedItem As clRSSItem = DirectCast(Me.feedItems(iIndex), clRSSItem)
                    ' 
                Next
            End If
        End Sub

#End Region

    End Class

#End Region

#Region " Page "

    ''' <summary> Pagina "Home | siti"
    ''' </summary>
    <NAVPageAttribute("/home/sites.html", "Home | Siti", "it"),
    NAVPageAttribute("/home/sites.html", "Home | Sites", "en")>
    Partial Public Class pageHomeSites
        Inherits pageHomeEmpty

#Region " Propertys "

        ''' <summary>
        ''' The HomeSites table of BaseApp.Current.LocaleDataSet, set by Init.
        ''' </summary>
        Private tableSites As DataTable = Nothing

#End Region

#Region " Constructors "

        ''' <summary>
        ''' The content handler is added in the constructor, before Init runs.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' 
            AddHandler Me.GeneratingContent, AddressOf pageHomeSites_GeneratingContent
        End Sub

#End Region

#Region " Methods "

        Public Overrides Function Init() As Boolean
            If MyBase.Init Then
                ' 
                ' Verifica la presenza dei dati per la tabella dei siti
                ' 
                If (BaseApp.Current.LocaleDataSet.Tables.Contains("HomeSites")) Then
                    ' 
                    Me.tableSites = BaseApp.Current.LocaleDataSet.Tables("HomeSites")
                    ' 
                    Return True
                Else
                    ' A missing HomeSites table makes Init return False, as a failed base Init
                    ' does, and leaves tableSites Nothing.
                    Return False
                End If
            Else
                Return False
            End If
        End Function

#End Region

    End Class

#End Region

End Namespace
