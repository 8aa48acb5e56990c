Imports System.Security.Permissions
Imports System.Xml
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Net.OpenGraph
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Security

Namespace Jallavik.Framework.Net.RSS

    ''' <summary>
    ''' Reads one RSS feed per instance. The constructor downloads the feed and fills Title, Link
    ''' and Description. GetChannelItems reuses the downloaded text and then discards it.
    ''' </summary>
    Public Class clRSSChannel
        Protected Sub New()
        End Sub
        '
        Public Sub New(sFeedURLNEW As String)
            Me.New(sFeedURLNEW, String.Empty, String.Empty)
        End Sub
        '
        Public Sub New(sFeedURLNEW As String, sUserAgentNEW As String)
            Me.New(sFeedURLNEW, sUserAgentNEW, String.Empty)
        End Sub
        '
        Public Sub New(sFeedURLNEW As String, sUserAgentNEW As String, sRefererNEW As String)
            ' The three properties are assigned before the calls below because both calls read
            ' them.
            MyClass.New
            Me.FeedURL = sFeedURLNEW
            Me.UserAgent = sUserAgentNEW
            Me.Referer = sRefererNEW
            ' Order matters: defaults must be in place before proGetChannelInfo performs the
            ' download that sends Referer and UserAgent. Both paths reach overridable members, so
            ' an override runs before any subclass constructor body.
            Call Me.proGetDefaultUserAgentAndReferer
            ' Never throws here: a failure lands in LastException, and Title, Link and Description
            ' stay empty.
            Call Me.proGetChannelInfo
        End Sub


        'ATTRIBUTI-------------------------------------------------
        Private sXML As String = String.Empty
        Private sFeedURL As String = String.Empty, sTitle As String = String.Empty
        Private sLink As String = String.Empty, sDescription As String = String.Empty
        Private exLastException As Exception = Nothing


        'PROPRIETA'-------------------------------------------------
        Public Property FeedURL As String
            Get
                Return Me.sFeedURL
            End Get
            Protected Set(value As String)
                Me.sFeedURL = value
            End Set
        End Property
        Public Property Title As String
            Get
                Return Me.sTitle
            End Get
            Protected Set(value As String)
                Me.sTitle = value
            End Set
        End Property
        Public Property Link As String
            Get
                Return Me.sLink
            End Get
            Protected Set(value As String)
                Me.sLink = value
            End Set
        End Property
        Public Property Description As String
            Get
                Return Me.sDescription
            End Get
            Protected Set(value As String)
                Me.sDescription = value
            End Set
        End Property
        Public Property LastException As Exception
            Get
                Return Me.exLastException
            End Get
            Protected Set(value As Exception)
                Me.exLastException = value
            End Set
        End Property
        ''' <summary>
        ''' Zero, the default, disables Open Graph previews; a positive value caps how many items
        ''' receive one.
        ''' </summary>
        Private iOpenGraphItemMaxCount As Integer = 0
        Public Overridable Property OpenGraphItemMaxCount As Integer
            Get
                Return Me.iOpenGraphItemMaxCount
            End Get
            Set(value As Integer)
                Me.iOpenGraphItemMaxCount = value
            End Set
        End Property
        Private sReferer As String = String.Empty
        Public Overridable Property Referer As String
            Get
                Return Me.sReferer
            End Get
            Set(value As String)
                Me.sReferer = value
            End Set
        End Property
        Private sUserAgent As String = String.Empty
        Public Overridable Property UserAgent As String
            Get
                Return Me.sUserAgent
            End Get
            Set(value As String)
                Me.sUserAgent = value
            End Set
        End Property


        'METODI-------------------------------------------
        Public Function GetChannelItems() As ArrayList
            Dim arlReturn As New ArrayList

            'Estraiamo i nodi relativi agli articoli da analizzare
            Dim xnlChannelItems As XmlNodeList = Me.proGetXMLDoc("rss/channel/item")

            'Nel caso ci siano degli articoli da analizzare 
            'estraggo le informazioni principali e gli restituisco come array di oggetti
            If xnlChannelItems IsNot Nothing AndAlso xnlChannelItems.Count > 0 Then
                ' Counts successful previews only, so failures do not use up the quota. With a
                ' maximum of 2 and items A failing, B and C succeeding, D is not fetched.
                Dim intOpenGraphItemCounter As Integer = 0
                For Each xndChannelItem As XmlNode In xnlChannelItems
                    'Per ogni articolo raccolgo le informazioni principali
                    Dim objRSSItem As New clRSSItem
                    ' title, link and description are required in every item; if one is missing,
                    ' SelectSingleNode returns Nothing and the exception reaches the caller.
                    objRSSItem.Title = xndChannelItem.SelectSingleNode("title").InnerText
                    objRSSItem.Link = xndChannelItem.SelectSingleNode("link").InnerText

                    'Se presente il riferimento al sito, provo a recuperare l'open graph
                    If Me.OpenGraphItemMaxCount > 0 AndAlso intOpenGraphItemCounter < Me.OpenGraphItemMaxCount Then
                        Try
                            objRSSItem.OpenGraph = Jallavik.Framework.Net.OpenGraph.OpenGraph.ParseUrl(objRSSItem.Link, Me.UserAgent, Me.FeedURL)
                        Catch ex As Exception
                            objRSSItem.OpenGraph = Nothing
                            'Loggo l'errore
                            BaseApp.Current.GlobalLogger.Append(ex)
                        Finally
                            'Se abbiamo un Open Graph valido incremento il contatore in modo da sforare gli item massimi
                            If objRSSItem.OpenGraph IsNot Nothing Then intOpenGraphItemCounter += 1
                        End Try
                    End If

                    objRSSItem.Description = xndChannelItem.SelectSingleNode("description").InnerText
                    If xndChannelItem.SelectSingleNode("pubDate") IsNot Nothing Then
                        Dim sDate As String = xndChannelItem.SelectSingleNode("pubDate").InnerText
                        ' IsDate and CDate use the current culture; an unreadable date leaves
                        ' pubDate at the Date default.
                        If IsDate(sDate) Then objRSSItem.pubDate = CDate(sDate)
                    End If
                    ' category and author are optional and become empty strings when absent.
                    objRSSItem.Category = If(xndChannelItem.SelectSingleNode("category") Is Nothing, String.Empty, xndChannelItem.SelectSingleNode("category").InnerText)
                    objRSSItem.Author = If(xndChannelItem.SelectSingleNode("author") Is Nothing, String.Empty, xndChannelItem.SelectSingleNode("author").InnerText)
                    arlReturn.Add(objRSSItem)
                Next
            End If
            ' Dropping the cached text means a second call downloads the feed again.
            Me.sXML = String.Empty

            'Restituiamo il tutto come un array
            Return arlReturn
        End Function

        ''' <summary>
        ''' Downloads only when nothing is cached, then selects the given XPath. Returns Nothing
        ''' when the download failed or the body was empty. LoadXml errors are not caught here.
        ''' </summary>
        Protected Overridable Function proGetXMLDoc(node As String) As XmlNodeList
            Dim xmlnNodes As XmlNodeList = Nothing

            'se non abbiamo ancora acquisito il feed in questa istanza, estraiamolo
            If String.IsNullOrEmpty(Me.sXML) Then
                Try
                    Dim wrqData As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(Me.FeedURL), System.Net.HttpWebRequest)
                    ' Uses the application's proxy setting for every feed request.
                    wrqData.Proxy = BaseApp.Current.MyProxy.GetProxy
                    If Not String.IsNullOrEmpty(Me.Referer) Then wrqData.Referer = Me.Referer
                    If Not String.IsNullOrEmpty(Me.UserAgent) Then wrqData.UserAgent = Me.UserAgent

                    ' The response object of WebRequest is created
                    ' by the GetResponse() method on the WebRequest object  
                    Using wrsWebResponse As System.Net.WebResponse = wrqData.GetResponse()
                        ' Get the response cStream.
                        Using stmData As IO.Stream = wrsWebResponse.GetResponseStream()

                            If stmData IsNot Nothing Then
                                ' Open the response cStream in a reader object.
                                Using srdrReader As New IO.StreamReader(stmData)
                                    Me.sXML = srdrReader.ReadToEnd()
                                End Using
                            End If
                        End Using
                    End Using
                Catch ex As Exception
                    'Loggo l'errore
                    BaseApp.Current.GlobalLogger.Append(ex)
                    ' Leaves the cache empty so the next call retries the download instead of
                    ' parsing a partial body.
                    Me.sXML = String.Empty
                End Try
            End If

            'Elaborazione XML: se disponibile struttura dati
            If Not String.IsNullOrEmpty(Me.sXML) Then
                'Carichiamo l'XML nel gestore dati
                Dim xmlDoc As New XmlDocument
                xmlDoc.LoadXml(Me.sXML)

                'Estraiamo le varie informazioni
                xmlnNodes = xmlDoc.SelectNodes(node)
            End If
            Return xmlnNodes
        End Function

        ''' <summary>
        ''' Returns True also when no feed was obtained. A document without rss/channel, or without
        ''' one of its three elements, ends in the Catch and returns False.
        ''' </summary>
        Protected Function proGetChannelInfo() As Boolean
            Dim boReturn As Boolean = False
            Try
                Dim xnlChannelInfoContainer As XmlNodeList = Me.proGetXMLDoc("rss/channel")
                If xnlChannelInfoContainer IsNot Nothing Then
                    Me.Title = xnlChannelInfoContainer(0).SelectSingleNode("title").InnerText
                    Me.Link = xnlChannelInfoContainer(0).SelectSingleNode("link").InnerText
                    Me.Description = xnlChannelInfoContainer(0).SelectSingleNode("description").InnerText
                End If
                boReturn = True
            Catch ex As Exception
                Me.LastException = ex
                boReturn = False
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Fills only values the caller left empty. A Referer passed to the constructor is never
        ''' replaced.
        ''' </summary>
        Protected Overridable Sub proGetDefaultUserAgentAndReferer()
            'Verifichiamo se dobbiamo personalizzare il referer
            If String.IsNullOrEmpty(Me.Referer) AndAlso Not BaseApp.Current.PublicBeta AndAlso BaseApp.Current.TasteSpicy IsNot Nothing Then
                Dim cmSecurityGUI As ISpicyGUI = BaseApp.Current.TasteSpicy
                If Not cmSecurityGUI.IsDemo Then
                    Dim sReferer As String = cmSecurityGUI.GetLicenseValue(Of String)(enNdujaValueType.TargetName, String.Empty)
                    If Not String.IsNullOrEmpty(sReferer) Then
                        Me.Referer = String.Format("http://{0}.{1}.{2}", sReferer.ToLowerInvariant, BaseApp.Current.ProductInternalCode.ToLowerInvariant, BaseApp.Localisation.ToLowerInvariant)
                    End If
                End If
            End If

            'Verifichiamo il User Agent
            If String.IsNullOrEmpty(Me.UserAgent) Then
                Me.UserAgent = BaseApp.Current.DefaultUserAgent
            End If
        End Sub


        Private Sub priDebugProxy()
            Dim objProxy As System.Net.IWebProxy = System.Net.WebRequest.DefaultWebProxy
            If objProxy IsNot Nothing Then
            End If
        End Sub
        Private Sub priDebugURL()
            ' Get the original response stream.
            Dim wrsWebResponse As System.Net.WebResponse = System.Net.WebRequest.Create(Me.FeedURL).GetResponse()
            Dim stmData As IO.Stream = wrsWebResponse.GetResponseStream()

            ' Display the response cStream.
            Dim encUTF8 As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
            Dim reader As New IO.StreamReader(stmData, encUTF8)
            BaseApp.Current.GlobalLogger.AppendLine(NameOf(clRSSChannel), enGlobalLoggerSeverity.DBGDebug, "Response stream received")
            Dim chrBuffer(256) As Char
            ' Read blocks of 256 characters until the end of the stream is reached.
            Dim count As Integer = reader.Read(chrBuffer, 0, 256)
            BaseApp.Current.GlobalLogger.AppendLine(NameOf(clRSSChannel), enGlobalLoggerSeverity.DBGDebug, "HTML ...")
            While count > 0
                Dim buf As New String(chrBuffer, 0, count)
                BaseApp.Current.GlobalLogger.Append(NameOf(clRSSChannel), enGlobalLoggerSeverity.DBGDebug, buf)
                count = reader.Read(chrBuffer, 0, 256)
            End While
            BaseApp.Current.GlobalLogger.AppendLine(NameOf(clRSSChannel))
            reader.Close()
            wrsWebResponse.Close()
        End Sub

    End Class

    ''' <summary>
    ''' One feed entry. Setters are Friend, so only this assembly fills it. pubDate keeps the Date
    ''' default when the feed had no readable date; OpenGraph is Nothing when previews were off,
    ''' over the cap or failed.
    ''' </summary>
    Public Class clRSSItem

        'STRUTTURALI-------------------------------------------------------
        Private sTitle As String = String.Empty, sLink As String = String.Empty
        Private sDescription As String = String.Empty, dtpubDate As Date = Nothing
        Private sCategory As String = String.Empty, sAuthor As String = String.Empty
        Private cOpenGraph As Jallavik.Framework.Net.OpenGraph.OpenGraph = Nothing


        'PROPRITETA'-------------------------------------------------------
        Public Property Title As String
            Get
                Return Me.sTitle
            End Get
            Friend Set(value As String)
                Me.sTitle = value
            End Set
        End Property
        Public Property Link As String
            Get
                Return Me.sLink
            End Get
            Friend Set(value As String)
                Me.sLink = value
            End Set
        End Property
        Public Property Description As String
            Get
                Return Me.sDescription
            End Get
            Friend Set(value As String)
                Me.sDescription = value
            End Set
        End Property
        Public Property pubDate As Date
            Get
                Return Me.dtpubDate
            End Get
            Friend Set(value As Date)
                Me.dtpubDate = value
            End Set
        End Property
        Public Property Category As String
            Get
                Return Me.sCategory
            End Get
            Friend Set(value As String)
                Me.sCategory = value
            End Set
        End Property
        Public Property Author As String
            Get
                Return Me.sAuthor
            End Get
            Friend Set(value As String)
                Me.sAuthor = value
            End Set
        End Property
        Public Property OpenGraph As Jallavik.Framework.Net.OpenGraph.OpenGraph
            Get
                Return Me.cOpenGraph
            End Get
            Friend Set(value As Jallavik.Framework.Net.OpenGraph.OpenGraph)
                Me.cOpenGraph = value
            End Set
        End Property

    End Class

End Namespace
