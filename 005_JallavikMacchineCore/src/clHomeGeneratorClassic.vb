Imports System.Text
Imports System.Windows.Forms
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Exceptions
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.clHomeGenerator
Imports DOL.DHtml.DHtmlParser
Imports DOL.DHtml.DHtmlParser.Node
Imports Jallavik.Framework.Net.RSS

''' <summary>
''' Classe per la generazione delle pagine shell del programma
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)>
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Partial Public Class clHomeGeneratorClassic
    Inherits absHomeGenerator

#Region " Costanti "

    ''' <summary>
    ''' Numero di risultati di ricerca per pagina
    ''' </summary>
    Const RESULTS_PER_PAGE As Integer = 20

#End Region

#Region " Variabili "

    ''' <summary>
    ''' Motore di ricerca
    ''' </summary>
    Dim cEngine As absSearchEngine = Nothing

#Region " Parser e documento DHtml "

    ''' <summary>
    ''' Parser HTML/XHML
    ''' </summary>
    Private WithEvents parHTML As New DHtmlGeneralParser

    ''' <summary>
    ''' Documento HTML di home della shell
    ''' </summary>
    Dim htmPagina As New DHtmlDocument(parHTML)

#End Region

#Region " URI-Template "

    ''' <summary>
    ''' URI template per gli URL relativi agli oggetti
    ''' </summary>
    Dim upObjectURI As UriPattern = UriPattern.Create("http://object.cem/{Finestra}?Oggetto={Oggetto}&GUID={GUID}&GUIDSEL={GUIDSEL}")

#End Region

#Region " Thread news "

    ''' <summary>
    ''' Thread per la preparazione delle news
    ''' </summary>
    Dim thrBackgroundNews As Threading.Thread = Nothing

    ''' <summary>
    ''' newsx da caricare
    ''' </summary>
    Private sLoadedNews As String = String.Empty

    ''' <summary>
    ''' Pagina mostrata (l'ultima chiesta a GoToPage)
    ''' </summary>
    Private iPaginaCorrente As Integer = 0

#End Region

#Region " Gestione pagine risultati "

    ''' <summary>
    ''' Indice della pagina di ricerca
    ''' </summary>
    Dim iSearchPageIndex As Integer = 0

    ''' <summary>
    ''' Lista delle pagine dei risultati. Ogni voce della lista e' una stringa
    ''' contenente tutti gli elementi HTML dei risultati della pagina.
    ''' </summary>
    Dim lisSearchPages As List(Of String) = Nothing

#End Region

#Region " Fattori di abilitazione "

    ''' <summary>
    ''' Indicatore di abilitazione all'uso della classe
    ''' </summary>
    Dim boInit As Boolean = False

#End Region

#End Region

#Region " Proprieta' "

#Region " Comuni "

    ''' <summary>
    ''' Ottiene il DataObjectFactory
    ''' </summary>
    Protected Overrides ReadOnly Property Factory() As DataObjectFactory
        Get
            If cFactory Is Nothing Then cFactory = New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
            Return cFactory
        End Get
    End Property
    Private cFactory As DataObjectFactory = Nothing

#End Region

#Region " Home "

    ''' <summary>
    ''' Indice della pagina dei risultati di ricerca da visualizzare
    ''' </summary>
    Public Property SearchPageIndex() As Integer
        Get
            Return iSearchPageIndex
        End Get
        Set(ByVal value As Integer)
            iSearchPageIndex = value
            If iSearchPageIndex >= 0 And iSearchPageIndex < lisSearchPages.Count Then
                'Leggo la pagina dalla lista delle pagine
                FavouriteNodes("results").Nodes.Clear()
                Dim dhdPagina As New DHtmlDocument
                dhdPagina.LoadHtml(lisSearchPages(iSearchPageIndex))
                For Each nNodo As Node.DHtmlNode In dhdPagina.Nodes
                    FavouriteNodes("results").Nodes.Add(nNodo)
                Next
            End If
            'Aggiorno la lista delle pagine
            priGeneraElencoPagineRicerche()
            'Aggiorno il nodo delle pagine
            OnRefreshNode("pages")
            'Aggiorno il nodo dei risultati
            OnRefreshNode("results")
        End Set
    End Property

#End Region

#End Region

#Region " Proprieta' private "

    ''' <summary>
    ''' Numero di risultati inseriti nella pagina corrente del documento di ricerca
    ''' </summary>
    ''' <remarks>
    ''' Se sono visualizzati gia' RESULTS_PER_PAGE, tale valore viene ripristinato a
    ''' zero e verra' ricominciato ad incrementare</remarks>
    Protected Property ResultsInPage() As Integer
        Get
            If iResultsInPage >= RESULTS_PER_PAGE Then iResultsInPage = 0
            Return iResultsInPage
        End Get
        Set(ByVal value As Integer)
            iResultsInPage = value
        End Set
    End Property
    Private iResultsInPage As Integer = 0


#End Region

#Region " Funzioni pubbliche "

#Region " Inizializzazione "

    Public Overrides Function Init(ByVal iStartupPage As Integer) As Boolean
        'Se non sono gia' inizializzatt procedo
        If Not boInit Then
            Dim strHomeHTMLDir As String = System.Windows.Forms.Application.StartupPath & "\Resources\WEB\"
            Dim strHomeHTMLFileName As String = String.Empty
            If GUIDMacchina = System.Guid.Empty Then
                TempFile = strHomeHTMLDir & "index.tmp.html"
                strHomeHTMLFileName = "index-old.html"
            Else
                TempFile = strHomeHTMLDir & "indexm.tmp.html"
                strHomeHTMLFileName = "indexm-old.html"
            End If
            'Provo a caricare la home
            Try
                'Carico la home da file
                htmPagina.Load(strHomeHTMLDir & strHomeHTMLFileName)
                'Inizializzo i nodi
                If priInitNodi() Then
                    GoToPage(iStartupPage, False)
                    'Abilito l'uso della classe
                    boInit = True
                End If
            Catch ex As System.Exception
                'Se si e' verificato un errore nel caricamento della home
                sbDocumentText = New StringBuilder(1024)
                If GUIDMacchina = System.Guid.Empty Then
                    sbDocumentText.Append("<html><head>")
                    sbDocumentText.AppendFormat("<title>{0} Home - Errore di caricamento</title>", BaseApp.Current.PublicName)
                    sbDocumentText.Append("</head><body>")
                    'Compongo un messaggio di errore
                    sbDocumentText.Append("Impossibile mostrare la home.<br><br>")
                    sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, strHomeHTMLDir, ex.StackTrace)
                    sbDocumentText.Append("</body></html>")
                Else
                    sbDocumentText.Append("<html><head>")
                    sbDocumentText.Append("<title>Home Macchina - Errore di caricamento</title>")
                    sbDocumentText.Append("</head><body>")
                    'Compongo un messaggio di errore
                    sbDocumentText.Append("Impossibile mostrare la home.<br><br>")
                    sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, strHomeHTMLDir, ex.StackTrace)
                    sbDocumentText.Append("</body></html>")
                End If
            End Try
        End If
        Return boInit
    End Function

    Public Overloads Overrides Function Init() As Boolean
        Return Init(0)
    End Function

    Public Overloads Overrides Function Init(ByRef cExternalEngine As absSearchEngine) As Boolean
        'Se non sono gia' inizializzatt procedo
        If Not boInit Then
            Dim strHomeHTMLDir As String = System.Windows.Forms.Application.StartupPath & "\Resources\WEB\"
            Dim strHomeHTMLFileName As String = String.Empty
            TempFile = strHomeHTMLDir & "search.tmp.html"
            strHomeHTMLFileName = "search-old.html"
            'Provo a caricare la pagina di ricerca
            Try
                'Assegno il motore di ricerca
                cEngine = cExternalEngine
                'Creo la lista dei contenuti delle pagine
                lisSearchPages = New List(Of String)
                'Aggiungo i gestori di eventi specifici
                AddHandler cEngine.RunningStateChanged, AddressOf cEngine_RunningStateChanged
                'Carico la home da file
                htmPagina.Load(strHomeHTMLDir & strHomeHTMLFileName)
                'Inizializzo i nodi
                If priInitNodi() Then
                    'Popolo il riferimento al nodo content
                    For Each ndNode As Node.DHtmlNode In FavouriteNodes("content").Nodes
                        If TypeOf ndNode Is Node.DHtmlElement Then
                            Dim ndeElement As Node.DHtmlElement = DirectCast(ndNode, Node.DHtmlElement)
                            If ndeElement.Attributes.HasAttribute("id") Then
                                Select Case ndeElement.Attributes("id").Value
                                    Case "status", "results", "pages"
                                        FavouriteNodes(ndeElement.Attributes("id").Value) = ndeElement
                                End Select
                            End If
                        End If
                    Next
                    'Scrivo il testo voluto nella descrizione della pagina
                    For Each ndeChild As Node.DHtmlElement In New Node.DHtmlElement() {FavouriteNodes("title"), FavouriteNodes("h2")}
                        If ndeChild.Nodes.Item(0) IsNot Nothing AndAlso TypeOf ndeChild.Nodes.Item(0) Is Node.DHtmlText Then
                            Dim ndtChild As Node.DHtmlText = DirectCast(ndeChild.Nodes.Item(0), Node.DHtmlText)
                            If ndeChild.Name = "title" Then
                                ndtChild.Text = "Cerca '" & cEngine.SearchedText & "' "
                            ElseIf ndeChild.Name = "h2" Then
                                ndtChild.Text = "Cerca '" & cEngine.SearchedText & "' "
                            End If
                        End If
                    Next
                    'Abilito l'uso della classe
                    boInit = True
                End If
            Catch ex As System.Exception
                'Se si e' verificato un errore nel caricamento della home
                sbDocumentText = New StringBuilder(1024)
                If GUIDMacchina = System.Guid.Empty Then
                    sbDocumentText.Append("<html><head>")
                    sbDocumentText.AppendFormat("<title>{0} Home - Errore di caricamento</title>", BaseApp.Current.PublicName)
                    sbDocumentText.Append("</head><body>")
                    'Compongo un messaggio di errore
                    sbDocumentText.Append("Impossibile mostrare la home.<br><br>")
                    sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, strHomeHTMLDir, ex.StackTrace)
                    sbDocumentText.Append("</body></html>")
                Else
                    sbDocumentText.Append("<html><head>")
                    sbDocumentText.Append("<title>Home Macchina - Errore di caricamento</title>")
                    sbDocumentText.Append("</head><body>")
                    'Compongo un messaggio di errore
                    sbDocumentText.Append("Impossibile mostrare la home.<br><br>")
                    sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, strHomeHTMLDir, ex.StackTrace)
                    sbDocumentText.Append("</body></html>")
                End If
            Finally
                If boInit Then
                    'Salvo il temp per passo all'IE di navigazione
                    htmPagina.Save(TempFile)
                    'notifico il refresh
                    OnRefresh(0)
                End If
            End Try
        End If
        Return boInit
    End Function

    ''' <summary>
    ''' Provvede a rinfrescare le macchine nel proprio dataset
    ''' </summary>
    Public Overrides Function SyncMacchine() As Boolean
        Dim boTutteLeMacchine As Boolean = False
        Try
            'Ricavo l'accesso al dataobject
            Dim doMacchina As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("Macchina")
            If (GUIDMacchina = Guid.Empty) Then
                'Richiedo il comando di selezione delle macchine
                Using doc As New DataObjectCommand("FillMacchinaNull", Nothing, "Macchina", "relMacchinaNorma", "Statistiche")
                    'Imposto la proprieta' di parametro per pulire le tabelle prima del riempimento del dataset
                    doc.LoadParameters(String.Empty).ClearBeforeFill = True
                    doc.LoadParameters("relMacchinaNorma").ClearBeforeFill = True
                    doc.KeyType = enKeyType.Unknown
                    'Richiedo un riempimento delle tabelle
                    doMacchina.Fill(DirectCast(DataSource, DataSet), doc)
                End Using
            Else
                'Carico l'elenco delle norme
                Dim doNorma As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("Norma")
                Using doc As New DataObjectCommand("FillNorme", Nothing, "Norma", "Statistiche")
                    'Imposto la proprieta' di parametro per pulire le tabelle prima del riempimento del dataset
                    doc.LoadParameters(String.Empty).ClearBeforeFill = True
                    doc.KeyType = enKeyType.Unknown
                    'Richiedo un riempimento delle tabelle
                    doNorma.Fill(DirectCast(DataSource, DataSet), doc)
                End Using
                'Per il tipo DataSet ho bisogno di richiedere la singola macchina
                'Richiedo il comando di selezione della macchina
                Using doc As New DataObjectCommand("FillMacchina", GUIDMacchina, "Macchina", "relMacchinaNorma", "FascicoloTecnico", "Statistiche")
                    'Imposto la proprieta' di parametro per pulire le tabelle prima del riempimento del dataset
                    doc.LoadParameters(String.Empty).ClearBeforeFill = True
                    doc.LoadParameters("relMacchinaNorma").ClearBeforeFill = True
                    doc.LoadParameters("FascicoloTecnico").ClearBeforeFill = True
                    doc.KeyType = enKeyType.Item
                    'Richiedo un riempimento delle tabelle
                    doMacchina.Fill(DirectCast(DataSource, DataSet), doc)
                End Using
                'Mi serve il dataobject dello Schema per recuperare lo schema della macchina. Non devono pero' essere svuotate le tabelle
                Dim macchina As cemfuDataSet.MacchinaRow = DataSource.Macchina.FindByGUID(GUIDMacchina)
                If macchina IsNot Nothing Then
                    If Not macchina.IsGUID_SchemaVRNull Then
                        Dim gSchemaFTGUID As Guid = macchina.GUID_SchemaVR
                        Dim doSchemaFT As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("FascicoloTecnico")
                        'Utilizzo lo schema della macchina per riempire il mio fascicolo
                        Using doc As New DataObjectCommand("FillSchemaFT", gSchemaFTGUID, "FascicoloTecnico", "Statistiche")
                            'Imposto la proprieta' di parametro per pulire le tabelle prima del riempimento del dataset
                            doc.LoadParameters(String.Empty).ClearBeforeFill = False
                            doc.LoadParameters("FascicoloTecnico").ClearBeforeFill = False
                            doc.KeyType = enKeyType.Item
                            'Richiedo un riempimento delle tabelle
                            doSchemaFT.Fill(DirectCast(DataSource, DataSet), doc)
                        End Using
                        'Il dataobject del fascicolo carichera' uno schema. Uno schema e' un template che mi indica delle sezioni che devo inserire nel documento
                        Dim doFTVR As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("docFTVR")
                        Using doc As New DataObjectCommand("FillSchema", gSchemaFTGUID, "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo", "Statistiche")
                            'Imposto la proprieta' di parametro per pulire le tabelle prima del riempimento del dataset
                            doc.LoadParameters("docFTVR").ClearBeforeFill = True
                            doc.LoadParameters("docFTVRScheda").ClearBeforeFill = True
                            doc.LoadParameters("docFTVRSchedaAR").ClearBeforeFill = True
                            doc.LoadParameters("docFTVRSchedaARCampo").ClearBeforeFill = True
                            doc.KeyType = enKeyType.Item
                            'Richiedo un riempimento delle tabelle
                            doFTVR.Fill(DirectCast(DataSource, DataSet), doc)
                        End Using
                    End If
                End If
            End If
            boTutteLeMacchine = True
        Catch ex As System.Exception
            boTutteLeMacchine = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boTutteLeMacchine
    End Function

    ''' <summary>
    ''' Provvede ad aggiornare le macchine salvate nel proprio dataset nel database.
    ''' </summary>
    ''' <returns>Indicazione di avvenuto salvataggio</returns>
    ''' <remarks>
    ''' La chiamata a questo metodo produce un aggiornamento della macchina
    ''' corrente, non dovendo salvare tutti gli elementi del DataSet in gestione.
    ''' </remarks>
    Public Overrides Function UpdateMacchine() As Boolean
        Dim boUpdate As Boolean = False
        Try
            'Ricavo l'accesso al dataobject
            Dim doMacchina As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("Macchina")
            'Richiedo il comando di aggiornamento
            Using doc As New DataObjectCommand("UpdateMacchine", If(GUIDMacchina <> Guid.Empty, GUIDMacchina, New Guid), _
                                               "Macchina", "relMacchinaNorma", "Statistiche")
                doMacchina.Update(DirectCast(DataSource, DataSet), doc)
            End Using
            boUpdate = True
        Catch ex As System.Exception
            boUpdate = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boUpdate
    End Function

#End Region

    ''' <summary>
    ''' Ottiene l'URL reativo corrispondente alla pagina di shell
    ''' selezionata e ai parametri indicati
    ''' </summary>
    ''' <returns>Stringa corrispondente al percorso della pagina</returns>
    Public Overloads Function CreateURL(ByVal iPagina As enHomeMenu, ByVal ParamArray sPara() As String) As String
        Dim sPagina As String, sParametri As String
        sPagina = CInt(iPagina).ToString : sParametri = String.Empty
        If sPara.Length > 0 Then
            For i As Integer = 0 To sPara.Length - 1
                sParametri &= sPara(i)
            Next
        End If
        Dim uri As New UriBuilder("http:", "menu.cem", 80, sPagina, "?" & sParametri)
        Return uri.Uri.ToString
    End Function

    ''' <summary>
    ''' Ottiene l'URL reativo corrispondente alla pagina di shell
    ''' selezionata e ai parametri indicati
    ''' </summary>
    ''' <returns>Stringa corrispondente al percorso della pagina</returns>
    Public Overloads Function CreateURL(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal iFinestra As enTipoFinestraLink) As String
        Return CreateURL(sOggetto, gGUID, Guid.Empty, iFinestra)
    End Function

    ''' <summary>
    ''' Ottiene l'URL reativo corrispondente alla pagina di shell
    ''' selezionata e ai parametri indicati
    ''' </summary>
    ''' <returns>Stringa corrispondente al percorso della pagina</returns>
    Public Overloads Function CreateURL(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal gGUIDSel As Guid, ByVal iFinestra As enTipoFinestraLink) As String
        Dim dctParameters As New Dictionary(Of String, String)
        Dim sURI As String = String.Empty
        'Compilo il dictionary con i parametri da passare
        dctParameters.Add("Finestra", CInt(iFinestra).ToString)
        dctParameters.Add("Oggetto", sOggetto)
        dctParameters.Add("GUID", gGUID.ToString)
        dctParameters.Add("GUIDSEL", gGUIDSel.ToString)
        'Costruisco l'URI tramite un template
        sURI = upObjectURI.ToString
        Dim Resolver As IResolver = New clDictionaryResolver(dctParameters)
        'Ritorno l'URI generata
        Return UriTemplate.Expand(sURI, Resolver)
    End Function

    ''' <summary>
    ''' Metodo implementato per la navigazione tra le pagine delle shell sfruttando 
    ''' l'uso degli url
    ''' </summary>
    ''' <param name="uURL">Percorso assoluto a cui effettuare il collegamento</param>
    ''' <returns>Se la procedura ha avuto buon fine o meno</returns>
    Public Overrides Function Navigate(ByVal uURL As Uri) As Boolean
        Dim boNavigate As Boolean = False
        'Se devo raggiungere un oggetto dal menu generale
        If uURL.Host = "menu.cem" Then
            'Verifico se devo avere come destinazione una specifica pagina per la home (dati macchina, indice, link esterni, ecc.)
            'Nel caso devo navigare verso una nuova pagina dovro' anche verificare la presenza dell'eventuale ragione (query string).
            'Procedo inizializzando un valore relativo alla pagina per la home corrente
            Dim iPagina As Integer = 0
            'Se ho delle parti inoltre eseguo le analisi dell'URL
            If uURL.Segments.Length > 1 Then
                'Il primo parametro e' propedeutico alla determinazione della cartella di destinazione
                iPagina = CInt(uURL.Segments(1).Substring(0, 1))
            End If
            'Se devo filtrare per alcune tabelle (reports)
            If Not String.IsNullOrEmpty(uURL.Query) Then
                boNavigate = GoToPage(iPagina, True, uURL.Query.Substring(1))
            Else
                boNavigate = GoToPage(iPagina)
            End If
        ElseIf uURL.Host = "object.cem" Then
            'Ottieto la URI da cui sbobinare gli eletenti
            Dim dctParameters As Dictionary(Of String, String) = upObjectURI.Parse(uURL.ToString)
            'Qualora la finestra aperta sia numerica
            If dctParameters.ContainsKey("Finestra") AndAlso IsNumeric(dctParameters.Item("Finestra")) Then
                'Se e' un link ad un odggetto
                Dim enFinestra As enTipoFinestraLink = CInt(dctParameters.Item("Finestra"))
                Dim gGUID As Guid = Guid.Empty
                Dim gGUIDSel As Guid = Guid.Empty
                Dim sOggetto As String = String.Empty
                'Riempio le variabili solo se ho un GUID
                If dctParameters.ContainsKey("Oggetto") Then
                    sOggetto = dctParameters.Item("Oggetto")
                    If dctParameters.ContainsKey("GUID") Then gGUID = New Guid(dctParameters.Item("GUID"))
                    If dctParameters.ContainsKey("GUIDSEL") Then gGUIDSel = New Guid(dctParameters.Item("GUIDSEL"))
                    'Se ho tutte le informazioni posso aprire l'oggetto
                    Select Case enFinestra
                        'Gestore documenti
                        Case enTipoFinestraLink.Documento
                            If gGUIDSel <> Guid.Empty Then
                                Dim dctDefaultParameters As New Dictionary(Of String, Object)(1)
                                dctDefaultParameters.Add("GUIDSEL", gGUIDSel)
                                OnOpenDOC(sOggetto, gGUID, dctDefaultParameters)
                            Else : OnOpenDOC(sOggetto, gGUID)
                            End If
                        'Gestore
                        Case enTipoFinestraLink.Gestione
                            'Preparo alcuni valori iniziali vuoti
                            Dim dctDefaultParameters As New Dictionary(Of String, Object), sWhere As String = String.Empty
                            'Controllo se devo controllare le check list
                            If sOggetto = "Utente" Then
                                dctDefaultParameters.Add(enDefaultParameters.Description.ToString, BaseApp.GetString("Gestione utenti"))
                                dctDefaultParameters.Add(enDefaultParameters.Instance.ToString, BaseApp.GetString("Tutti gli utenti"))
                            ElseIf sOggetto = "Norma" Then
                                sWhere = " Tipo <> 'CKL' "
                                dctDefaultParameters.Add(enDefaultParameters.Description.ToString, BaseApp.GetString("Gestione norme"))
                                dctDefaultParameters.Add(enDefaultParameters.Instance.ToString, BaseApp.GetString("Tutte le norme"))
                            ElseIf sOggetto = "CheckList" Then
                                sOggetto = "Norma"
                                sWhere = " Tipo = 'CKL' "
                                dctDefaultParameters.Add(enDefaultParameters.Description.ToString, BaseApp.GetString("Gestione check list"))
                                dctDefaultParameters.Add(enDefaultParameters.Instance.ToString, BaseApp.GetString("Tutte le check list"))
                            Else
                                dctDefaultParameters.Add(enDefaultParameters.Description.ToString, BaseApp.GetString("Amministrazione") & " " & sOggetto)
                                dctDefaultParameters.Add(enDefaultParameters.Instance.ToString, BaseApp.GetString("Amministrazione") & " " & sOggetto)
                            End If
                            dctDefaultParameters.Add("GUIDSEL", gGUID)
                            OnOpenMAN(sOggetto, String.Empty, sWhere, dctDefaultParameters)
                        'Home
                        Case enTipoFinestraLink.Home
                            OnOpenTreeNode(gGUID)
                        'Utilizzo con selezione
                        Case enTipoFinestraLink.NonApplicabile
                            Dim drResult As DialogResult = DialogResult.None
                            OnOpenWIN(sOggetto, gGUID.ToString, DataSource, drResult)
                        'Proprieta'
                        Case enTipoFinestraLink.Proprieta
                            OnOpenPRO(sOggetto, gGUID)
                    End Select
                End If
            End If
            boNavigate = True
        End If
        Return boNavigate
    End Function

    Public Overrides Function GoToPage(ByVal iPagina As Integer, ByVal boAutoRefresh As Boolean, ByVal ParamArray sPara() As String) As Boolean
        Dim boGoTo As Boolean = False
        iPaginaCorrente = iPagina
        sbDocumentText = New StringBuilder(1024)
        Try
            'Aggiorno il menù checkato
            priAggiornaMenu(iPagina)
            'Prima pulisco la lista dei contenuti della pagina
            FavouriteNodes("content").Nodes.Clear()
            'Se stiamo leggendo la home
            If GUIDMacchina = System.Guid.Empty Then
                sbDocumentText.AppendFormat("<h1>{0}</h1>", BaseApp.Current.PublicName)
                Select Case CType(iPagina, enHomeMenu)
                    Case enHomeMenu.Home : sbDocumentText.Append("<h2>Pagina iniziale</h2>")
                    Case enHomeMenu.MacchineRecenti : sbDocumentText.Append("<h2>Macchine recenti</h2>")
                    Case enHomeMenu.MacchineDaTerminare : sbDocumentText.Append("<h2>Macchine da terminare</h2>")
                    Case enHomeMenu.Normativa : sbDocumentText.Append("<h2>Normativa</h2>")
                    Case enHomeMenu.Amministrazione : sbDocumentText.Append("<h2>Amministrazione</h2>")
                    Case enHomeMenu.Store : sbDocumentText.Append("<h2>News</h2>")
                    Case enHomeMenu.News : sbDocumentText.Append("<h2>Link esterni</h2>")
                End Select
                priGeneraHTMLPagina(sbDocumentText, CType(iPagina, enHomeMenu), sPara)
            Else
                'Se stiamo leggendo la home macchina
                If boAutoRefresh Then SyncMacchine()
                sbDocumentText.Append("<h1>Home Macchina</h1>")
                Select Case CType(iPagina, enHomeMacchina)
                    Case enHomeMacchina.Home : sbDocumentText.Append("<h2>Dati macchina</h2>")
                    Case enHomeMacchina.NormeApplicate : sbDocumentText.Append("<h2>Norme applicate</h2>")
                    Case enHomeMacchina.FascicoloTecnico : sbDocumentText.Append("<h2>Fascicolo tecnico</h2>")
                    Case enHomeMacchina.Documentazione : sbDocumentText.Append("<h2>Documentazione</h2>")
                    Case enHomeMacchina.Manutenzione : sbDocumentText.Append("<h2>Manutenzione</h2>")
                    Case enHomeMacchina.StatoAvanzamento : sbDocumentText.Append("<h2>Stato avanzamento</h2>")
                    Case enHomeMacchina.LinkEsterni : sbDocumentText.Append("<h2>Link esterni</h2>")
                End Select
                priGeneraHTMLPaginaMacchina(sbDocumentText, CType(iPagina, enHomeMacchina), sPara)
            End If
        Catch wex As System.Net.WebException
            sbDocumentText.Append("<h3>Errore di collegamento</h3>")
            sbDocumentText.Append("<p>Si e' verificato un errore in fase di caricamento della pagina Web.<br><br>")
            sbDocumentText.Append("<strong>Maggiori dettagli</strong><br>")
            sbDocumentText.AppendFormat("{0}<br>{1}.<br><br>", wex.Message, wex.Status.ToString)
            If CType(BaseApp.Current.MyProxy.GetProxy, System.Net.WebProxy).Address IsNot Nothing Then
                sbDocumentText.Append("<p>Qualora il collegamento avvenga tramite proxy, assicurarsi che le impostazioni e le credenziali specificate siano corrette.")
            End If
        Catch ex As System.Exception
            sbDocumentText.Append("<h3>Errore di caricamento</h3>")
            sbDocumentText.Append("<p>Si e' verificato un errore in fase di caricamento della pagina.<br><br>")
            sbDocumentText.Append("<strong>Maggiori dettagli</strong><br>")
            sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, ex.Source, ex.StackTrace)
        Finally
            'Compilo il nodo content della webbrowser
            Try
                Dim doccontent As New DHtmlDocument
                doccontent.LoadHtml(sbDocumentText.ToString)
                For Each ndContent As Node.DHtmlNode In doccontent.Nodes
                    'Aggiungo una copia del nodo all'elenco dei nodi della webbrowser
                    FavouriteNodes("content").Nodes.Add(ndContent)
                Next
                'Salvo il temp per passo all'IE di navigazione
                htmPagina.Save(TempFile)
                If boAutoRefresh Then OnRefresh(iPagina)
                boGoTo = True
            Catch exIn As Exception
                BaseApp.Current.GlobalLogger.Append(exIn)
            End Try
        End Try
        Return boGoTo
    End Function

    Public Overrides Sub Reset()
    End Sub

#End Region

#Region " Funzioni private "

    Private Function priInitNodi() As Boolean
        Dim ndcElements As DHtmlNodeCollection = Nothing
        Dim ndeElement As Node.DHtmlElement = Nothing
        Dim ndeChilds(1) As Node.DHtmlElement
        Dim boRet As Boolean = False

        'Carico il titolo
        ndcElements = htmPagina.Nodes.FindByName("html")
        If ndcElements IsNot Nothing AndAlso TypeOf ndcElements(0) Is Node.DHtmlElement Then
            'Estraggo un elemento dalla raccolta di elementi HTML individuando il nodo head
            ndeElement = DirectCast(ndcElements(0), Node.DHtmlElement)
            'Una volta ottenuto il nodo html individuo il nodo head
            For Each ndeHead As Node.DHtmlElement In ndeElement.Nodes.FindByName("head")
                'Cerco il nodo title all'interno del nodo head
                For Each ndeTitle As Node.DHtmlElement In ndeHead.Nodes.FindByName("title")
                    FavouriteNodes("title") = ndeTitle
                    Exit For
                Next
                Exit For
            Next

            'Carico il sottoalbero
            'Estraggo dalla home solo il corpo della pagina (body)
            ndcElements = ndeElement.Nodes.FindByName("body")
            If ndcElements IsNot Nothing AndAlso TypeOf ndcElements(0) Is Node.DHtmlElement Then
                'Estraggo un elemento dalla raccolta di elementi HTML individuando il nodo body
                ndeElement = DirectCast(ndcElements(0), Node.DHtmlElement)
                'Una volta ottenuto il nodo body individuo i nodi div
                ndcElements = ndeElement.Nodes.FindByName("div")
                'Salvo i nodi figli come nodo D 1 e 2
                For Each ndn As Node.DHtmlNode In ndcElements
                    If TypeOf ndn Is Node.DHtmlElement Then
                        'Assegno al vettore di nodi il primo nodo DIV puntandolo come tale
                        If ndeChilds(0) Is Nothing Then
                            'Il primo nodo e' il nodo di collegamento verso le aree del web browser (D 1)
                            ndeChilds(0) = DirectCast(ndn, Node.DHtmlElement)
                        Else
                            'Il secondo nodo e' il nodo contenitore principale 
                            ndeChilds(1) = DirectCast(ndn, Node.DHtmlElement)
                        End If
                    End If
                Next
                'Estraggo h2 dal nodo D1 e lo salvo
                ndcElements = ndeChilds(0).Nodes.FindByName("h2")
                If TypeOf ndcElements(0) Is Node.DHtmlElement Then FavouriteNodes("h2") = DirectCast(ndcElements(0), Node.DHtmlElement)
                'Carico tutti i div che hanno un id
                ndcElements = ndeChilds(0).Nodes.FindByName("div")
                If TypeOf ndcElements(0) Is Node.DHtmlElement Then ndeElement = DirectCast(ndcElements(0), Node.DHtmlElement)
                'Navigo i nodi figli per selezionare i collegamenti a tutte le sezioni 
                Dim iIndex As Integer = 0
                For Each ndcElement As Node.DHtmlNode In ndeElement.Nodes
                    If TypeOf ndcElement Is Node.DHtmlElement Then
                        'Salvo i riferimenti a tutti i collegamenti indicizzati numericamente
                        Dim ndeHyperlink As Node.DHtmlElement = DirectCast(ndcElement, Node.DHtmlElement)
                        If cEngine Is Nothing Then
                            ndeHyperlink.Attributes("href").Value = CreateURL(CType(iIndex, enHomeMenu))
                        Else
                            ndeHyperlink.Attributes("href").Value = "#inizio"
                        End If
                        'Aggiungo l'attributo se non esiste
                        If ndeHyperlink.Attributes.Count = 1 Then
                            Dim newAttr As New DHtmlAttribute
                            newAttr.Name = "class"
                            newAttr.Value = String.Empty
                            ndeHyperlink.Attributes.Add(newAttr)
                        End If
                        FavouriteNodes(CStr(iIndex)) = ndeHyperlink
                        iIndex += 1
                    End If
                Next

                'Il secondo nodo contiene tutti i contenuti
                If ndeChilds(1).Attributes(0).Value = "content" Then FavouriteNodes("content") = ndeChilds(1)
                boRet = True
            End If
        End If

        Return boRet
    End Function

    Private Sub priAggiornaMenu(ByVal iPagina As Integer)
        Dim sDescription(1) As String
        'Si aggiorna il menù evidenziando la voce selezionata
        For i As Integer = 0 To 6
            If i = iPagina Then
                FavouriteNodes(CStr(i)).Attributes("class").Value = "active"
            Else
                FavouriteNodes(CStr(i)).Attributes("class").Value = String.Empty
            End If
        Next
        'Quindi si aggiornano il titolo della pagina e l'header shell
        If GUIDMacchina = System.Guid.Empty Then
            Select Case CType(iPagina, enHomeMenu)
                Case enHomeMenu.Home : sDescription(0) = String.Empty : sDescription(1) = "Pagina iniziale"
                Case enHomeMenu.MacchineRecenti : sDescription(0) = "Recenti" : sDescription(1) = "Macchine recenti"
                Case enHomeMenu.MacchineDaTerminare : sDescription(0) = "Da fare" : sDescription(1) = "Macchine da finire"
                Case enHomeMenu.Normativa : sDescription(0) = "Norme" : sDescription(1) = "Normativa"
                Case enHomeMenu.Amministrazione : sDescription(0) = "Admin" : sDescription(1) = "Amministrazioni"
                Case enHomeMenu.Store : sDescription(0) = "News" : sDescription(1) = "Notizie online"
                Case enHomeMenu.News : sDescription(0) = "Link" : sDescription(1) = "Collegamenti"
            End Select
        Else
            Select Case CType(iPagina, enHomeMacchina)
                Case enHomeMacchina.Home : sDescription(0) = "Dati" : sDescription(1) = "Dati macchina"
                Case enHomeMacchina.NormeApplicate : sDescription(0) = "Norme applicate" : sDescription(1) = "Norme applicate"
                Case enHomeMacchina.FascicoloTecnico : sDescription(0) = "Fascicolo tecnico" : sDescription(1) = "Fascicolo tecnico"
                Case enHomeMacchina.Documentazione : sDescription(0) = "Documentazione" : sDescription(1) = "Documentazione"
                Case enHomeMacchina.Manutenzione : sDescription(0) = "Manutenzione" : sDescription(1) = "Manutenzione"
                Case enHomeMacchina.StatoAvanzamento : sDescription(0) = "Stato" : sDescription(1) = "Stato avanzamento"
                Case enHomeMacchina.LinkEsterni : sDescription(0) = "Link" : sDescription(1) = "Collegamenti"
            End Select
        End If
        'Aggiorno il testo dei nodi title e h2
        For Each ndeChild As DHtmlElement In New DHtmlElement() {FavouriteNodes("title"), FavouriteNodes("h2")}
            If ndeChild.Nodes.Item(0) IsNot Nothing AndAlso TypeOf ndeChild.Nodes.Item(0) Is DHtmlText Then
                Dim ndtChild As DHtmlText = DirectCast(ndeChild.Nodes.Item(0), DHtmlText)
                If ndeChild.Name = "title" Then
                    ndtChild.Text = sDescription(0)
                ElseIf ndeChild.Name = "h2" Then
                    ndtChild.Text = sDescription(1)
                End If
            End If
        Next
    End Sub

    Private Function priGeneraHTMLPagina(ByVal sb As StringBuilder, ByVal iPagina As enHomeMenu, ByVal ParamArray sPara() As String) As Boolean
        Select Case iPagina
            Case enHomeMenu.Home
                If Not String.IsNullOrEmpty(My.User.Name) Then
                    sb.AppendFormat("<h3>{0}</h3>", BaseApp.GetStringFormat("Benvenuto in {0}, {1}!", BaseApp.Current.PublicName, My.User.Name))
                Else
                    sb.AppendFormat("<h3>{0}</h3>", BaseApp.GetStringFormat("Benvenuto in {0}!", BaseApp.Current.PublicName))
                End If
                'Test supporto Windows
                Dim boSupportoCloud As Boolean = False
                Select Case Environment.OSVersion.Version.Major
                    Case 5
                        If Environment.OSVersion.Version.Minor = 0 Then
                            boSupportoCloud = True
                        ElseIf Environment.OSVersion.Version.Minor = 1 Then
                            boSupportoCloud = Environment.OSVersion.Version.Build < 2600
                        End If
                    Case 6
                        If Environment.OSVersion.Version.Minor = 0 Then boSupportoCloud = Environment.OSVersion.Version.Build < 6001
                End Select
                'Aggancio imagine decorativa (cloud)
                sb.Append("<img src=""img/cloud.png"" width=""512"" height=""327"" alt=""Cloud"" />")
                If boSupportoCloud = True Then
                    sb.AppendFormat("<p><b>Attenzione!</b>La tua versione di Windows (<i>{0}</i>) dalla prossima versione <b>NON</b> sarà più supportata. ", Environment.OSVersion.VersionString)
                    sb.AppendLine("Per poter installare i prossimi aggiornamenti occorre una delle seguenti versioni di Windows:</p>")
                    sb.AppendLine("<ul><li>Windows XP Service Pack 3 (32 bit)</li>")
                    sb.AppendLine("<li>Windows Vista Service Pack 1 o superiore (32/64 bit)</li>")
                    sb.AppendLine("<li>Windows 7 (32/64 bit)</li>")
                    sb.AppendLine("<li>Windows Server 2003/2008 (32/64 bit)</li></ul>")
                End If

            Case enHomeMenu.MacchineRecenti
                'Modifiche avvenute recentemente
                'Estrapolo i valori della coda
                Dim iUltime As Integer = 10
                If sPara.Length > 0 AndAlso IsNumeric(sPara(0)) Then iUltime = CInt(sPara(0))
                If iUltime <> 0 Then
                    sb.AppendFormat("<h3>Ultime {0} macchine modificate</h3>", iUltime)
                Else
                    sb.Append("<h3>Macchine modificate</h3>")
                End If
                sb.AppendFormat("<p><a href=""{0}"">Ultime 10</a> - ", CreateURL(iPagina, 10))
                sb.AppendFormat("<a href=""{0}"">Ultime 20</a> - ", CreateURL(iPagina, RESULTS_PER_PAGE))
                sb.AppendFormat("<a href=""{0}"">Tutte</a></p>", CreateURL(iPagina, 0))
                'Richiedo il riempimento della macchina
                Dim doMacchina As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("Macchina")
                Using doc As New DataObjectCommand("SyncMacchine", Nothing, "Macchina", "Statistiche")
                    doMacchina.Fill(DirectCast(DataSource, DataSet), doc)
                End Using
                'Estraggo dalla tabella delle statistiche
                DataSource.Statistiche.DefaultView.Sort = "dtModifica DESC, dtCreazione DESC"
                DataSource.Statistiche.DefaultView.RowFilter = " Tabella = 'Macchina' "
                Dim dvStatistiche As DataView = DataSource.Statistiche.DefaultView
                If dvStatistiche.Count > 0 Then
                    Dim iProgressivo As Integer = 1
                    sb.Append("<table><tbody>")
                    For Each drvStatistica As DataRowView In dvStatistiche
                        Dim sdrStatistica As cemfuDataSet.StatisticheRow = DirectCast(drvStatistica.Row, cemfuDataSet.StatisticheRow)
                        sb.Append("<tr>")
                        sb.AppendFormat("<td style=""width: 32px;"">{0}</td>", iProgressivo)
                        If sdrStatistica.GetMacchinaRows.Length > 0 AndAlso _
                            sdrStatistica.GetMacchinaRows(0) IsNot Nothing Then
                            sb.AppendFormat("<td style=""width: 60%;"">{0}</td>", sdrStatistica.GetMacchinaRows(0).CI)
                            sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", sdrStatistica.GetMacchinaRows(0).Tipo)
                        End If
                        If Not sdrStatistica.IsdtModificaNull Then sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", sdrStatistica.dtModifica)
                        sb.AppendFormat("<td style=""width: 32px;""><a href=""{0}"">{1}</a></td>", CreateURL("Macchina", sdrStatistica.GUID, enTipoFinestraLink.Home), "Home")
                        sb.Append("</tr>")
                        iProgressivo += 1
                        If iUltime > 0 And iProgressivo > iUltime Then Exit For
                    Next
                    sb.Append("</tbody></table>")
                Else
                    sb.Append("<p>Nessuna macchina presente.</p>")
                End If

            Case enHomeMenu.MacchineDaTerminare
                'Richiedo un riempimento della macchina per informazioni recenti
                'Estrapolo i valori della coda
                Dim iAll As Integer = 10
                If sPara.Length > 0 AndAlso IsNumeric(sPara(0)) Then iAll = CInt(sPara(0))
                If iAll <> 0 Then
                    sb.AppendFormat("<h3>Prime {0} macchine da terminare</h3>", iAll)
                Else
                    sb.Append("<h3>Tutte le macchine da terminare</h3>")
                End If
                sb.AppendFormat("<p><a href=""{0}"">Prime 10</a> - ", CreateURL(iPagina, 10))
                sb.AppendFormat("<a href=""{0}"">Prime 20</a> - ", CreateURL(iPagina, RESULTS_PER_PAGE))
                sb.AppendFormat("<a href=""{0}"">Tutte</a></p>", CreateURL(iPagina, 0))
                'Richiedo il riempimento della macchina
                Dim doMacchina As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("Macchina")
                Using doc As New DataObjectCommand("SyncMacchine", Nothing, "Macchina", "Statistiche")
                    doMacchina.Fill(DirectCast(DataSource, DataSet), doc)
                End Using
                'Estraggo dalla tabella delle statistiche
                DataSource.Statistiche.DefaultView.Sort = "dtModifica ASC, dtCreazione ASC"
                DataSource.Statistiche.DefaultView.RowFilter = " Tabella = 'Macchina' "
                Dim dvStatistiche As DataView = DataSource.Statistiche.DefaultView
                If dvStatistiche.Count > 0 Then
                    Dim iProgressivo As Integer = 1
                    sb.Append("<table><tbody>")
                    For Each drvStatistica As DataRowView In dvStatistiche
                        Dim sdrStatistica As cemfuDataSet.StatisticheRow = DirectCast(drvStatistica.Row, cemfuDataSet.StatisticheRow)
                        If sdrStatistica.GetMacchinaRows.Length > 0 AndAlso _
                            sdrStatistica.GetMacchinaRows(0) IsNot Nothing AndAlso Not sdrStatistica.GetMacchinaRows(0).IsStatoNull AndAlso _
                            sdrStatistica.GetMacchinaRows(0).Stato <> "TER" Then
                            sb.Append("<tr>")
                            sb.AppendFormat("<td style=""width: 32px;"">{0}</td>", iProgressivo)
                            sb.AppendFormat("<td style=""width: 60%;"">{0}</td>", sdrStatistica.GetMacchinaRows(0).CI)
                            sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", sdrStatistica.GetMacchinaRows(0).Tipo)
                            If Not sdrStatistica.IsdtModificaNull Then sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", sdrStatistica.dtModifica)
                            sb.AppendFormat("<td style=""width: 32px;""><a href=""{0}"">{1}</a></td>", CreateURL("Macchina", sdrStatistica.GUID, enTipoFinestraLink.Home), "Home")
                            sb.Append("</tr>")
                            iProgressivo += 1
                        End If
                        If iAll > 0 And iProgressivo > iAll Then Exit For
                    Next
                    sb.Append("</tbody></table>")
                Else
                    sb.Append("<p>Nessuna macchina presente.</p>")
                End If

            Case enHomeMenu.Normativa
                sb.Append("<h3>Norme presenti</h3>")
                'Richiedo il riempimento delle norme
                Dim doNorme As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("Norma")
                Using doc As New DataObjectCommand("SyncNorme", Nothing, "Norma", "Statistiche")
                    doNorme.Fill(DirectCast(DataSource, DataSet), doc)
                End Using
                'Determino se presente almeno una norma
                If DataSource.Norma.Rows.Count > 0 Then
                    sb.Append("<table><tbody>")
                    'Popolo l'elenco delle norme
                    For Each rwNorma As cemfuDataSet.NormaRow In _
                        DirectCast(DataSource.Norma.Select(" Tipo <> 'CKL' ", " CI ASC "), cemfuDataSet.NormaRow())
                        sb.Append("<tr>")
                        If Not rwNorma.IsCINull Then sb.AppendFormat("<td style=""width: 30%;"">{0}</td>", rwNorma.CI)
                        If Not rwNorma.IsAreaNull Then sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", rwNorma.Area)
                        If Not rwNorma.IsDSNull Then sb.AppendFormat("<td style=""width: 50%;"">{0}</td>", rwNorma.DS)
                        sb.AppendFormat("<td style=""width: 32px;""><a href=""{0}"">{1}</a></td>", CreateURL("Norma", rwNorma.GUID, enTipoFinestraLink.Documento), "Apri")
                        sb.Append("</tr>")
                    Next
                    sb.Append("</tbody></table>")
                Else
                    sb.Append("<p>Nessuna norma presente.</p>")
                End If

            Case enHomeMenu.Amministrazione
                sb.Append("<h3>Operazioni di amministrazione</h3>")
                sb.Append("<p>")
                sb.AppendFormat("<p><a href=""{0}""> - Gestione norme</a>", CreateURL("Norma", Guid.Empty, enTipoFinestraLink.Gestione)) : sb.AppendLine("<br>")
                sb.AppendFormat("<p><a href=""{0}""> - Gestione check list</a>", CreateURL("CheckList", Guid.Empty, enTipoFinestraLink.Gestione)) : sb.AppendLine("<br>")
                sb.AppendFormat("<a href=""{0}""> - Gestione pericoli</a>", CreateURL("norPericolo", Guid.Empty, enTipoFinestraLink.Documento)) : sb.AppendLine("<br>")
                sb.AppendFormat("<a href=""{0}""> - Gestione segnaletica</a>", CreateURL("norCartello", Guid.Empty, enTipoFinestraLink.Documento)) : sb.AppendLine("<br>")
                sb.AppendFormat("<a href=""{0}""> - Gestione sezioni</a>", CreateURL("FascicoloTecnico", Guid.Empty, enTipoFinestraLink.Documento)) : sb.AppendLine("<br>")
                sb.AppendFormat("<a href=""{0}""> - Gestione utenti</a>", CreateURL("Utente", Guid.Empty, enTipoFinestraLink.Gestione)) : sb.AppendLine("<br>")
                sb.Append("</p>")

            Case enHomeMenu.Store
                'Controllo se ho una pagina caricata da Internet
                If Not String.IsNullOrEmpty(sLoadedNews) Then
                    'Se ho una pagina gia' pronta la agancio
                    sb.Append(sLoadedNews)
                Else
                    'Inizio carcamento delle notizie in background
                    sb.Append("<h3>Caricamento in corso...</h3>")
                    sb.Append("<p>Attendi mentre il sistema carica le news da Internet</p>")
                    'Istanzio il thread se non esiste
                    If thrBackgroundNews Is Nothing Then
                        thrBackgroundNews = New Threading.Thread(AddressOf priGeneraHTMLNews)
                        'Imposto proprietà applicazione stessa
                        thrBackgroundNews.IsBackground = True
                        thrBackgroundNews.CurrentCulture = My.Application.Culture
                        thrBackgroundNews.CurrentUICulture = My.Application.UICulture
                        thrBackgroundNews.Name = "BackgroundNews"
                        thrBackgroundNews.Start()
                    End If
                End If

            Case enHomeMenu.News
                sb.Append("<h3>Collegamenti esterni</h3>")
                Dim sURL As String
                'Link ufficiali correlati
                sURL = BaseApp.GetString("Link.2") : sb.Append("<a href=""") : sb.Append(sURL) : sb.AppendLine(""">")
                sb.AppendLine("<b>www.azienda.example</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>Safety & Environmental</i>")
                sb.AppendLine("<p>Il sito vetrina della nostra azienda ma anche un portale di contenuti in ambito di sicurezza e ambiente. ")
                sb.AppendLine("Numerosi documenti sono inseriti costantemente e resi scaricabili agli utenti.</p>")
                'Sito web per gli aggiornamenti
                sURL = BaseApp.GetString("Link.1") : sb.Append("<a href=""") : sb.Append(sURL) : sb.AppendLine(""">")
                sb.AppendLine("<b>www.supporto.example</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>Software support</i>")
                sb.AppendLine("<p>Sito tematico sul software da cui è possibile scaricare aggiornamenti continui del programma e inerenti alla normativa vigente.</p>")
                'Sito EUR-Lex
                sb.AppendLine("<a href=""http://www.eur-lex.europa.eu"">")
                sb.AppendLine("<b>www.eur-lex.europa.eu</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>EUR-Lex</i>")
                sb.AppendLine("<p>EUR-Lex offre un accesso gratuito al diritto dell'Unione europea e ad altri documenti dell'UE considerati di dominio pubblico. Sul sito è possibile leggere informazioni sul diritto, sulle procedure legislative e sulle istituzioni dell'UE. Si può accedere ad una selezione di nuovi documenti a partire dalla pagina iniziale o percorrere le cartelle tematiche.</p>")
                'Sito New Approach
                sb.AppendLine("<a href=""http://www.newapproach.org"">")
                sb.AppendLine("<b>www.newapproach.org</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>New Approach</i>")
                sb.AppendLine("<p>The New Approach and European standardisation have contributed significantly to the development of the Single Market. The success of the European standardisation system, in removing technical barriers to trade, has played a vital role in ensuring the free movement of goods between Member States.</p>")
                'Sito CEN
                sb.AppendLine("<a href=""http://www.cen.eu"">")
                sb.AppendLine("<b>www.cen.eu</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>European Committee for Standardisation</i>")
                sb.AppendLine("<p>CEN is a business facilitator in Europe, removing trade barriers for European industry and consumers. Its mission is to foster the European economy in global trading, the welfare of European citizens and the environment. Through its services it provides a platform for the development of European Standards and other technical specifications.</p>")
                'Sito CENELEC
                sb.AppendLine("<a href=""http://www.cenelec.eu"">")
                sb.AppendLine("<b>www.cenelec.eu</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>European Committee for Electrotechnical Standardisation</i>")
                sb.AppendLine("<p>CENELEC prepare voluntary electrotechnical standards that help develop the Single European Market/European Economic Area for electrical and electronic goods and services removing barriers to trade, creating new markets and cutting compliance costs.</p>")
                'Sito ETSI.ORG
                sb.AppendLine("<a href=""http://www.etsi.org"">")
                sb.AppendLine("<b>www.etsi.org</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>European Telecommunications Standards Institute</i>")
                sb.AppendLine("<p>ETSI produces globally-applicable standards for Information and Communications Technologies (ICT), including fixed, mobile, radio, converged, broadcast and internet technologies.</p>")
                'Sito NANDO
                sb.AppendLine("<a href=""http://www.ec.europa.eu/enterprise/newapproach/nando"">")
                sb.AppendLine("<b>www.ec.europa.eu/enterprise/newapproach/nando</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>Nando Information System - New Approach Notified and Designated Organisations</i>")
                sb.AppendLine("<p>Notification is an act where by a Member State informs the Commission and the other Member States that a body, which fulfils the relevant requirements, has been designated to carry out conformity assessment according to a directive. Notification of Notified Bodies and their withdrawal are the responsibility of the notifying Member State.</p>")
                'Sito ISO
                sb.AppendLine("<a href=""http://www.iso.org"">")
                sb.AppendLine("<b>www.iso.org</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>International Organization for Standardization</i>")
                sb.AppendLine("<p>ISO, <b>International Organization for Standardization</b>, is the world's largest developer and publisher of International Standards.</p>")
                sb.AppendLine("<p>ISO is a network of the national standards institutes of 163 countries, one member per country, with a Central Secretariat in Geneva, Switzerland, that coordinates the system.</p>")
                sb.AppendLine("<p>ISO is a non-governmental organization that forms a bridge between the public and private sectors. On the one hand, many of its member institutes are part of the governmental structure of their countries, or are mandated by their government. On the other hand, other members have their roots uniquely in the private sector, having been set up by national partnerships of industry associations.</p>")
                sb.AppendLine("<p>Therefore, ISO enables a consensus to be reached on solutions that meet both the requirements of business and the broader needs of society.</p>")
                'Sito IEC
                sb.AppendLine("<a href=""http://www.iec.ch"">")
                sb.AppendLine("<b>www.iec.ch</b><br>")
                sb.AppendLine("</a>")
                sb.AppendLine("<i>International Electrotechnical Commission</i>")
                sb.AppendLine("<p>The IEC, <b>International Electrotechnical Commission</b>, is the leading global organization that publishes consensus-based International Standards and manages conformity assessment systems for electric and electronic products, systems and services, collectively known as electrotechnology.</p>")
                sb.AppendLine("<p>IEC publications serve as a basis for national standardization and as references when drafting international tenders and contracts.</p>")
                sb.AppendLine("<p>The International Electrotechnical Commission (IEC) members come from all around the world. While each member is different, they do have one thing in common: all of them represent the entire range of electrotechnical interests in their country, companies and businesses, industry associations, educational bodies, governmental and regulatory bodies, for example. All stakeholders are brought together through the country's member National Committee.</p>")
            Case Else
                sb.Append("<h3>Pagina in costruzione</h3>")
                sb.Append("<p>Pagina in costruzione.</p>")
                sb.Append("<img src=""img/underc.gif"" width=""339"" height=""330"" alt=""In costruzione"" />")
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Genera il contenuto HTML delle news.
    ''' </summary>
    Private Sub priGeneraHTMLNews()
        Try
            Dim strRSSUrl As String = BaseApp.GetString("Link.News")
            Dim lisRSSItems As ArrayList = New clRSSChannel(strRSSUrl).GetChannelItems()
            'Compilo l'elenco delle pagine
            Dim strElencoHTML As String = String.Empty, strNewsHTML As String = String.Empty, iIndex As Integer = 0
            For Each ritRSSItem As clRSSItem In lisRSSItems
                iIndex += 1
                'Compilo un elenco di collegamenti
                Dim strTitolo As String = System.Net.WebUtility.HtmlEncode(Convert.ToString(ritRSSItem.Title))
                strElencoHTML &= String.Format("<li><a href=""#{0}"">{1}</a></li>", iIndex, strTitolo)
                'Compilo la sezione con il titolo e con una anchor
                strNewsHTML &= String.Format("<a name=""{0}""></a><h4>{1}</h4><p><a href=""{2}"">Vai al sito</a> - <a href=""#indice"">Indice</a></p>", iIndex, strTitolo, priLinkNews(Convert.ToString(ritRSSItem.Link)))
                strNewsHTML &= String.Format("<div id=""news"">{0}</div>", System.Net.WebUtility.HtmlEncode(Convert.ToString(ritRSSItem.Description)))
            Next
            'Aggancio l'anchor indice al contenuto
            Dim sbNews As New Text.StringBuilder(1024)
            sbNews.Append("<a name=""indice""></a>")
            sbNews.Append("<h3>Indice delle news</h3>")
            sbNews.Append("<p>Fai click su una delle voci dell'indice per visualizzare la relativa notizia:</p>")
            sbNews.AppendFormat("<ul>{0}</ul>", strElencoHTML)
            sbNews.Append("<p>Il servizio è offerto dal sito www.supporto.example. Per maggiori informazioni sulle news, fai click qui.")
            sbNews.Append("<h3>Testo delle news</h3>")
            sbNews.Append(strNewsHTML)
            sLoadedNews = sbNews.ToString
            'Refresha la home (sul thread della UI) se ero in visualizzazione delle news
            Dim delRefresh As New MethodInvoker(Sub() If iPaginaCorrente = enHomeMenu.Store Then GoToPage(enHomeMenu.Store))
            If Jallavik.Framework.UI.clThreadSafeCalls.InvokeRequired Then Jallavik.Framework.UI.clThreadSafeCalls.Invoke(delRefresh) Else delRefresh()
        Catch ex As System.Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            thrBackgroundNews = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Restituisce il collegamento di una news da inserire in un attributo href
    ''' </summary>
    Private Shared Function priLinkNews(ByVal sLink As String) As String
        Dim uLink As Uri = Nothing
        If Uri.TryCreate(sLink, UriKind.Absolute, uLink) AndAlso _
            (uLink.Scheme = Uri.UriSchemeHttp OrElse uLink.Scheme = Uri.UriSchemeHttps) Then
            Return System.Net.WebUtility.HtmlEncode(sLink)
        End If
        Return "#indice"
    End Function

    Private Function priGeneraHTMLPaginaMacchina(ByVal sb As StringBuilder, ByVal iPagina As enHomeMacchina, ByVal ParamArray sPara() As String) As Boolean
        Select Case iPagina
            Case enHomeMacchina.Home
                Dim rwMacchina As cemfuDataSet.MacchinaRow = DataSource.Macchina.FindByGUID(GUIDMacchina)
                If rwMacchina IsNot Nothing Then
                    sb.Append("<h3>Dati tecnici della macchina</h3>")
                    sb.Append("<table><tbody>")
                    Dim strFormat As String = "<tr><td style=""width: 30%""><b>{0}</b>:</td><td style=""width: 70%"">{1}</td></tr>"
                    'Nome (obbligatorio)
                    If Not rwMacchina.IsCINull Then
                        sb.AppendFormat(strFormat, "Nome", rwMacchina.CI)
                    Else
                        sb.AppendFormat(strFormat, "Nome", String.Empty)
                    End If
                    'Prodotto (opzionale)
                    If Not rwMacchina.IsTipoProdottoNull Then sb.AppendFormat(strFormat, "Prodotto", rwMacchina.TipoProdotto)
                    'Tipo (opzionale)
                    If Not rwMacchina.IsTipoNull Then
                        sb.AppendFormat(strFormat, "Modello", rwMacchina.Tipo)
                    Else
                        sb.AppendFormat(strFormat, "Modello", String.Empty)
                    End If
                    'Matricola (opzionale)
                    If Not rwMacchina.IsMatricolaNull Then
                        sb.AppendFormat(strFormat, "Matricola", rwMacchina.Matricola)
                    Else
                        sb.AppendFormat(strFormat, "Matricola", String.Empty)
                    End If
                    'Data revisione (opzionale)
                    If Not rwMacchina.IsdtRevisioneNull Then
                        sb.AppendFormat(strFormat, "Revisione", rwMacchina.dtRevisione)
                    Else
                        sb.AppendFormat(strFormat, "Revisione", String.Empty)
                    End If
                    'Anno di costruzione (opzionale)
                    If Not rwMacchina.IsAnnoNull Then
                        sb.AppendFormat(strFormat, "Anno di costruzione", rwMacchina.Anno)
                    Else
                        sb.AppendFormat(strFormat, "Anno di costruzione", String.Empty)
                    End If
                    'Direttiva (obbligatoria)
                    If Not rwMacchina.IsGUIDDirettivaNull Then
                        If rwMacchina.GUIDDirettiva = BaseApp.Current.GlobalGUID("98/37/CE") Then
                            sb.AppendFormat(strFormat, "Direttiva", "98/37/CE")
                        Else
                            sb.AppendFormat(strFormat, "Direttiva", "2006/42/CE")
                        End If
                    End If
                    'Marchio (opzionale)
                    If Not rwMacchina.IsMarchioNull Then
                        sb.AppendFormat(strFormat, "Marchio", rwMacchina.Marchio)
                    Else
                        sb.AppendFormat(strFormat, "Marchio", String.Empty)
                    End If
                    'Uso previsto (opzionale)
                    If Not rwMacchina.IsUsoNull Then
                        sb.AppendFormat(strFormat, "Uso previsto", rwMacchina.Uso)
                    Else
                        sb.AppendFormat(strFormat, "Uso previsto", String.Empty)
                    End If
                    'Descrizione (opzionale)
                    If Not rwMacchina.IsDSNull Then
                        sb.AppendFormat(strFormat, "Descrizione", rwMacchina.DS)
                    Else
                        sb.AppendFormat(strFormat, "Descrizione", String.Empty)
                    End If
                    sb.Append("</tbody></table>")
                Else
                    sb.Append("<h3>Macchina non trovata</h3>")
                End If

            Case enHomeMacchina.NormeApplicate
                'Richiedo la macchina bersaglio
                Dim rwMacchina As cemfuDataSet.MacchinaRow = DataSource.Macchina.FindByGUID(GUIDMacchina)
                If rwMacchina IsNot Nothing Then
                    Dim sNorme As String = String.Format("<a href=""{0}"">Seleziona norme...</a>", CreateURL("frmtoolnorme", GUIDMacchina, enTipoFinestraLink.NonApplicabile))
                    sb.AppendFormat("<h3>Norme applicate per la macchina {0}</h3>", rwMacchina.CI)
                    sb.Append("<p>" & sNorme & "</p>")
                    'Leggi dal datset
                    Dim dtcNorme As cemfuDataSet.relMacchinaNormaRow() = rwMacchina.GetrelMacchinaNormaRows
                    If dtcNorme IsNot Nothing AndAlso dtcNorme.Length > 0 Then
                        sb.Append("<table><tbody>")
                        For Each rwrelMacchinaNorma As cemfuDataSet.relMacchinaNormaRow In dtcNorme
                            Dim rwNorma As cemfuDataSet.NormaRow = rwrelMacchinaNorma.NormaRow
                            If rwNorma IsNot Nothing Then
                                sb.Append("<tr>")
                                If Not rwNorma.IsCINull Then sb.AppendFormat("<td style=""width: 30%;"">{0}</td>", rwNorma.CI)
                                If Not rwNorma.IsAreaNull Then sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", rwNorma.Area)
                                If Not rwNorma.IsDSNull Then sb.AppendFormat("<td style=""width: 50%;"">{0}</td>", rwNorma.DS)
                                sb.AppendFormat("<td style=""width: 32px;""><a href=""{0}"">{1}</a></td>", CreateURL("Norma", rwNorma.GUID, enTipoFinestraLink.Documento), "Apri")
                                sb.Append("</tr>")
                            End If
                        Next
                        sb.Append("</tbody></table>")
                    Else
                        sb.Append("<p>Nessuna norma selezionata. Fai click su """ & sNorme & """ per aggiungere nuove norme.")
                    End If
                Else
                    sb.Append("<h3>Macchina non trovata</h3>")
                End If

            Case enHomeMacchina.FascicoloTecnico
                sb.Append("<h3>Indice del fascicolo tecnico</h3>")
                sb.AppendFormat("<p><a href=""{0}"">Modifica</a></p>", CreateURL("FascicoloTecnico", GUIDMacchina, enTipoFinestraLink.Documento))
                Dim doFascicoloTecnico As IDataObject(Of DataSet) = Factory.Create(Of DataSet)("FascicoloTecnico")
                Using doc As New DataObjectCommand("SyncFascicolo", GUIDMacchina, "FascicoloTecnico", "Macchina", "Statistiche")
                    doFascicoloTecnico.Fill(DirectCast(DataSource, DataSet), doc)
                End Using
                'Cerco tutti i record della macchina corrente
                Dim sMacchinaCorrente As String = String.Format(" GUIDP_Macchina = '{0}' ", GUIDMacchina)
                Dim rwTitoli() As cemfuDataSet.FascicoloTecnicoRow = _
                    DirectCast(DataSource.FascicoloTecnico.Select(sMacchinaCorrente, " NodoSX "), cemfuDataSet.FascicoloTecnicoRow())
                'Controllo il risultato
                If rwTitoli IsNot Nothing AndAlso rwTitoli.Length > 0 Then
                    'Composizione elementi:
                    Dim boPrimoElemento As Boolean = False
                    Dim stlIndici As New Stack(Of cemfuDataSet.FascicoloTecnicoRow)
                    sb.Append("<p>")
                    'Navigo l'elenco in arrivo
                    For Each FTRow As cemfuDataSet.FascicoloTecnicoRow In rwTitoli
                        Dim sNodeCaption As String = String.Empty
                        'Compongo la sezione nome
                        If Not FTRow.IsCINull Then sNodeCaption = FTRow.CI
                        'sezione titolo
                        If Not FTRow.IsTitoloNull Then
                            If String.IsNullOrEmpty(sNodeCaption) Then
                                sNodeCaption = FTRow.Titolo
                            ElseIf Not String.IsNullOrEmpty(FTRow.Titolo) Then
                                sNodeCaption = String.Concat(sNodeCaption, " - ", FTRow.Titolo)
                            End If
                        End If
                        'sezione descrizione
                        If Not FTRow.IsDSNull AndAlso Not String.IsNullOrEmpty(FTRow.DS.Trim) Then
                            sNodeCaption = String.Concat(sNodeCaption, "<br><i>", FTRow.DS, "</i>")
                        End If
                        'Proseguo nella creazione dei tag HTML solo se ho del contenuto da inserire
                        If Not String.IsNullOrEmpty(sNodeCaption) Then
                            Dim boCanContinue As Boolean = False
                            'Verifico l'indice sullo Stack, se devo creare un secondo livello oppure se devo uscire di un livello
                            'Controlla se l'elemento e' un fratello o un figlio
                            Do
                                'L'elemento e' il primo che viene scritto. lo pusho e apro la lista
                                If stlIndici.Count = 0 Then
                                    stlIndici.Push(DirectCast(FTRow, cemfuDataSet.FascicoloTecnicoRow))
                                    sb.AppendLine("<ul>")
                                    sb.AppendFormat("<li>{0}</li>", sNodeCaption)
                                    boCanContinue = True
                                Else
                                    'Devo aggiungere un elemento al secondo livello
                                    Dim rwTopRow As cemfuDataSet.FascicoloTecnicoRow = DirectCast(stlIndici.Peek, cemfuDataSet.FascicoloTecnicoRow)
                                    Dim iTopIndex As Integer = 0, iEntryIndex As Integer = 0
                                    If Not rwTopRow.IsNodoDXNull Then iTopIndex = rwTopRow.NodoDX
                                    If Not FTRow.IsNodoDXNull Then iEntryIndex = FTRow.NodoDX
                                    If iEntryIndex >= iTopIndex Then
                                        'Il FTRow e' un fratello
                                        stlIndici.Pop()
                                        sb.AppendLine("</ul>")
                                    Else
                                        'Il FTRow e' un figlio
                                        stlIndici.Push(DirectCast(FTRow, cemfuDataSet.FascicoloTecnicoRow))
                                        sb.AppendLine("<ul>")
                                        sb.AppendFormat("<li>{0}</li>", sNodeCaption)
                                        boCanContinue = True
                                    End If
                                End If
                            Loop Until boCanContinue
                        End If
                    Next
                    'Chiudo la lista
                    sb.AppendLine("</ul>")
                    sb.Append("</p>")
                Else
                    sb.Append("<p>Non è stato possibile generare l'indice del fascicolo tecnico.</p>")
                End If

            Case enHomeMacchina.Documentazione
                sb.Append("<h3>Elenco documentazione installata</h3>")
                sb.Append("<p>Nessuna documentazione installata.</p>")

            Case enHomeMacchina.Manutenzione
                sb.Append("<h3>Operazioni di manutenzione</h3>")
                sb.Append("<p>Nessuna operazione di manutenzione programmata.</p>")

            Case enHomeMacchina.StatoAvanzamento
                sb.Append("<h3>Stato avanzamento della macchina</h3>")
                sb.Append("<p>Lo stato di avanzamento non è al momento disponibile.</p>")

            Case enHomeMacchina.LinkEsterni
                priGeneraHTMLPagina(sb, enHomeMenu.News, sPara)

            Case Else
                sb.Append("<h3>Pagina in costruzione</h3>")
                sb.Append("<p>Pagina in costruzione.</p>")
                sb.Append("<img src=""img/underc.gif"" width=""339"" height=""330"" alt=""In costruzione"" />")
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Provvede a mostrare la coda di pagine in output
    ''' </summary>
    ''' <remarks>
    ''' Generando il contenuto delle varie pagine e' possiblie richiedere al sistema
    ''' di mostrare il contenuto specifico della pagina di ricerca relativa ai risultati
    ''' ottenuti.</remarks>
    Private Sub priGeneraElencoPagineRicerche()
        Try
            'Estraggo la listadi nodi salvata in shell
            Dim lisNodes As DHtmlNodeCollection = FavouriteNodes("pages").Nodes
            'Ottengo l'accesso ad ogni nodo di tipo pages per svuotarlo
            For Each ndNode As Node.DHtmlNode In lisNodes
                If TypeOf ndNode Is Node.DHtmlElement Then
                    Dim ndeNode As Node.DHtmlElement = DirectCast(ndNode, Node.DHtmlElement)
                    ndeNode.Nodes.Clear()
                    'Numero di pagine da visualizzare
                    Dim iPagine As Integer = lisSearchPages.Count
                    'Se ho pagine
                    If iPagine > 0 Then
                        'Compongo l'indice HTML per collegare le pagine
                        Dim sbPages As New StringBuilder("<h5>Pagine: ")
                        For i As Integer = 1 To iPagine
                            If (i - 1) = SearchPageIndex Then
                                sbPages.AppendFormat("{0}", i)
                            Else
                                sbPages.AppendFormat("<a href=""#inizio"" onclick=""window.external.SearchPageIndex = {0};return false;"">{1}</a>", i - 1, i)
                            End If
                            If i <> iPagine Then : sbPages.Append(", ")
                            Else : sbPages.Append(".</h5>")
                            End If
                        Next
                        'Parsifico l'HTML appena generato
                        Dim lisChildNodes As DHtmlNodeCollection = parHTML.Parse(sbPages.ToString)
                        For Each ndChildNode As Node.DHtmlNode In lisChildNodes
                            ndeNode.Nodes.Add(ndChildNode)
                        Next
                    End If
                End If
            Next
            'Effettuo il refresh dei nodi
            OnRefreshNode("pages")
        Catch ex As System.Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " Eventi "

    ''' <summary>
    ''' Evento scatenato in concomitanza del cambiamento di stato del motore di ricerca
    ''' </summary>
    Private Sub cEngine_ChangingIndicate(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of String))
        Try
            'Estraggo la listadi nodi salvata in shell
            Dim lisNodes As DHtmlNodeCollection = FavouriteNodes("status").Nodes
            'Ottengo l'accesso ad ogni nodo di tipo status per aggiornarne il testo
            For Each ndNode As Node.DHtmlNode In lisNodes
                If TypeOf ndNode Is Node.DHtmlElement Then
                    Dim ndeNode As Node.DHtmlElement = DirectCast(ndNode, Node.DHtmlElement)
                    If ndeNode.Nodes.Count > 0 AndAlso TypeOf ndeNode.Nodes(0) Is Node.DHtmlText Then
                        DirectCast(ndeNode.Nodes(0), Node.DHtmlText).Text = e.Value
                    End If
                End If
            Next
            'Effettuo il refresh dei nodi
            OnRefreshNode("status")
        Catch ex As System.Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    Private Sub cEngine_AppendingResult(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of DataRow))
        Dim drResult As DataRow = e.Value
        Try
            'Per aggiungere gli elementi devo verificare che il risultato sia valido
            If drResult IsNot Nothing AndAlso Not e.Cancel Then
                Dim sNewPage As String = String.Empty, _
                    iResultIndex As Integer = cEngine.ResultsTable.Rows.Count, _
                    gOggetto As Guid = drResult("Chiave"), _
                    sURL As String = String.Empty, _
                    sTabella As String = drResult("Tabella").ToString

                Select Case sTabella.ToLower
                    Case "azienda", "progetto", "norma"
                        sURL = CreateURL(sTabella, gOggetto, enTipoFinestraLink.Gestione)
                    Case "macchina"
                        sURL = CreateURL(sTabella, gOggetto, enTipoFinestraLink.Home)
                    Case "fascicolotecnico"
                        Dim gNorma As Guid = drResult("ChiaveParent")
                        sURL = CreateURL("FascicoloTecnico", gNorma, gOggetto, enTipoFinestraLink.Documento)
                    Case "docftmcdato"
                        Dim gMacchina As Guid = drResult("ChiaveParent")
                        sURL = CreateURL("docFTMC", gMacchina, gOggetto, enTipoFinestraLink.Documento)
                    Case "docftvrscheda"
                        Dim gMacchina As Guid = drResult("ChiaveParent")
                        sURL = CreateURL("docFTVR", gMacchina, gOggetto, enTipoFinestraLink.Documento)
                    Case "requisito"
                        Dim gNorma As Guid = drResult("ChiaveParent")
                        sURL = CreateURL("Norma", gNorma, gOggetto, enTipoFinestraLink.Documento)
                    Case "frablob", "docftesterno"
                        sURL = "#inizio"
                    Case "docftdc", "docftdf", "docftmc", "docftvr"
                        sURL = CreateURL(sTabella, gOggetto, enTipoFinestraLink.Documento)
                    Case "docftdcdato"
                        Dim gDocFtDC As Guid = drResult("ChiaveParent")
                        sURL = CreateURL("docFTDC", gDocFtDC, gOggetto, enTipoFinestraLink.Documento)
                    Case "norcartello", "norpericolo"
                        sURL = CreateURL(sTabella, Guid.Empty, gOggetto, enTipoFinestraLink.Documento)
                    Case Else
                        sURL = "#inizio"
                End Select

                'Compilo l'intestazione del risultato con i collegamenti
                sNewPage = String.Format("<div id=""resultitem""><h3>{0}) {1}: {2}</h3><p><a href=""{3}"">Apri</a> - <a href=""#inizio"">Inizio</a></p>", _
                                iResultIndex, _
                                drResult("TabellaDS").ToString, _
                                drResult("CI").ToString, _
                                sURL)
                'Compilo la sezione con il corpo del risultato
                sNewPage &= String.Format("{0}</div><p></p>", _
                               drResult("DS").ToString)
                'Aggiungo il testo associato al risultato
                If ResultsInPage = 0 Then
                    lisSearchPages.Add(sNewPage)
                    'Refresho lo status e la lista dei risultati
                    priGeneraElencoPagineRicerche()
                Else
                    'Modifico l'ultimo Html inserendo nuove informazioni
                    Dim sLastPageHtml As String = lisSearchPages(lisSearchPages.Count - 1)
                    sLastPageHtml &= sNewPage
                    lisSearchPages(lisSearchPages.Count - 1) = sLastPageHtml
                End If
                'Incremento il numero di risultati
                ResultsInPage += 1
                'Al primo obbligo la prima pagina risultati
                If lisSearchPages.Count = 1 Then SearchPageIndex = 0
            End If
        Catch ex As System.Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub cEngine_RunningStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If cEngine.RunningState = enSearchEngineRunningState.Starting Then
                'Al momento in cui inizio la ricerca aggancio gli handler
                AddHandler cEngine.ChangingIndicate, AddressOf cEngine_ChangingIndicate
                AddHandler cEngine.AppendingResult, AddressOf cEngine_AppendingResult
            ElseIf cEngine.RunningState = enSearchEngineRunningState.Running Then
                'Gestisco gli handler
                RemoveHandler cEngine.AppendingResult, AddressOf cEngine_AppendingResult
            ElseIf cEngine.RunningState >= enSearchEngineRunningState.Ended Then
                'Gestisco gli handler
                RemoveHandler cEngine.AppendingResult, AddressOf cEngine_AppendingResult
                RemoveHandler cEngine.ChangingIndicate, AddressOf cEngine_ChangingIndicate
            End If
        Catch ex As System.Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " Costruttore "

    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

End Class
