' Generates the HTML shown in the application's embedded browser for the general home, for one
' machine's home and for search results, and turns clicks on its own links back into application
' actions. Init loads a master HTML template into a parsed document and registers the elements
' that later steps write into under string keys in FavouriteNodes. GoToPage then builds the page
' body as a string, parses it, attaches the nodes under the content element, saves the whole
' document to a temp file and can raise a refresh. Links use pseudo hosts (menu, help, ctrl,
' object), and Navigate decodes them into page changes or window-opening events. Page data comes
' from DataSource, filled through the Factory data objects. Init must succeed before GoToPage,
' SearchPageIndex or the search handlers run, because every one of them reads the registered
' nodes.
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Threading
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Framework.Net.RSS
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports DOL.DHtml
Imports DOL.DHtml.DHtmlParser
Imports DOL.DHtml.DHtmlParser.Node


''' <summary>La classe che si occupa della generazione delle pagine HTML dinamiche riguardanti la UI principale e la completa navigazione Web</summary>
''' <remarks>Sfruttando il controllo ActiveX di Internet Explorer, la classe permette di sostituire pagine HTML statiche con altre generate dinamicamente dall'applicazione</remarks>
<ComVisible(True), PermissionSet(SecurityAction.Demand, Name:="FullTrust")> _
Public Class clHomeGenerator
  Inherits absHomeGenerator

#Region " Constructors "

  ''' <summary>
  ''' Builds the parser, the empty document bound to it and the object link pattern; nothing is read
  ''' from disk until one of the Init overloads runs, so the document stays empty until then.
  ''' </summary>
  Sub New()
    MyBase.New()

    thrBackgroundNews = Nothing


    'Inizializziamo il motore di ricerca
    cEngine = Nothing

    'Inizializziamo il parser ed il documento HTML
    parHTML = New DHtmlParser.DHtmlGeneralParser
    ' The document is created on the same general parser instance that is kept in parHTML, which
    ' priGeneraElencoPagineRicerche later uses to parse the pager markup.
    htmPagina = New DHtmlParser.DHtmlDocument(parHTML)

    'Inizializziamo il pattern di objecturi
    upObjectURI = UriPattern.Create("http://object.cem/{Finestra}?Oggetto={Oggetto}&GUID={GUID}&GUIDSEL={GUIDSEL}")

    'Inizializzazione var
    thrBackgroundNews = Nothing
    ' An empty sLoadedNews makes the News page show its loading notice and, when no download
    ' thread exists yet, start one.
    sLoadedNews = String.Empty
    ' False until the Store page has produced its notice text, or until the store loader runs.
    boLoadedStore = False
    sLoadedStore = String.Empty
    ' Search paging starts on page index 0 with no list; ListSearchPages creates the list on first
    ' use, so Nothing here is a valid state.
    iSearchPageIndex = 0
    lisSearchPages = Nothing
    ' boInit gates both Init overloads: once True, further Init calls do no work and just return
    ' True.
    boInit = False
    iResultsInPage = 0
    ' The loader map stays Nothing until the first non-Nothing assignment through
    ' BackgroundLoaderDelegate.
    dicBackgroundLoaderDelegate = Nothing
  End Sub

#End Region

#Region " PublicMembers "

  ''' <summary>
  ''' Kind of window an object link opens. CreateURL writes the base class's enum as a number into
  ''' the Finestra parameter and Navigate casts that number back to this enum, so the numeric values
  ''' of both enums must agree.
  ''' </summary>
  Public Enum enTipoFinestraLink As Integer
    NonApplicabile = 0
    Proprieta = 1
    Gestione = 2
    Documento = 3
    Home = 4
  End Enum

  ''' <summary>
  ''' Pages of the general home. The value is written as the path of a menu link and Navigate reads
  ''' only the first character of that path, so only single-digit values survive the round trip. The
  ''' sidebar links are bound to pages by position, so the i-th link opens page i.
  ''' </summary>
  Public Enum enHomeMenu As Integer
    Home = 0
    MacchineRecenti = 1
    MacchineDaTerminare = 2
    Normativa = 3
    Amministrazione = 4
    Store = 5
    News = 6
    LinkEsterni = 7
  End Enum

  ''' <summary>
  ''' Pages of a machine's home, used when GUIDMacchina is set. The same GoToPage and Navigate
  ''' numbers are read against this enum instead of enHomeMenu, and the same one-character rule
  ''' applies.
  ''' </summary>
  Public Enum enHomeMacchina As Integer
    Home = 0
    NormeApplicate = 1
    FascicoloTecnico = 2
    Documentazione = 3
    Manutenzione = 4
    StatoAvanzamento = 5
    LinkEsterni = 6
  End Enum

  ''' <summary>
  ''' Selects which stored page of search results is shown. The pager links set it from page script
  ''' through window.external, so this setter runs for each click on a page number.
  ''' </summary>
  Public Property SearchPageIndex() As Integer
    Get
      Return iSearchPageIndex
    End Get
    Set(ByVal value As Integer)
      iSearchPageIndex = value
      ' An index outside the list is stored but leaves the results node untouched; the pager below
      ' is still rebuilt from the stored index.
      If Me.iSearchPageIndex >= 0 And Me.iSearchPageIndex < Me.ListSearchPages.Count Then
        ' The previous results are removed first, then the stored HTML of the chosen page is
        ' reparsed and its top-level nodes are appended under results.
        Me.FavouriteNodes("results").Nodes.Clear()
        'Creiamo il doc contenente l'HTML della pagina richiesta
        Dim htmPagina As New DHtmlParser.DHtmlDocument
        htmPagina.LoadHtml(Me.ListSearchPages.Item(Me.iSearchPageIndex))
        For Each n As DHtmlParser.Node.DHtmlNode In htmPagina.Nodes
          Me.FavouriteNodes("results").Nodes.Add(n)
        Next
      End If
      ' The pager is rebuilt on every assignment so the current page number turns into plain text;
      ' both nodes are then pushed to the browser through OnRefreshNode.
      Call priGeneraElencoPagineRicerche()
      Me.OnRefreshNode("pages")
      Me.OnRefreshNode("results")
    End Set
  End Property

  ''' <summary>
  ''' Lazily created list of result pages. Each entry is an HTML string holding up to
  ''' RESULTS_PER_PAGE result blocks. cEngine_AppendingResult appends to it and Reset empties it.
  ''' </summary>
  Public ReadOnly Property ListSearchPages() As System.Collections.Generic.IList(Of String)
    Get
      If Me.lisSearchPages Is Nothing Then
        Me.lisSearchPages = New System.Collections.Generic.List(Of String)(10)
      End If
      Return Me.lisSearchPages
    End Get
  End Property

#Region " Init "

  ''' <summary>
  ''' Picks the general or the machine template by whether GUIDMacchina is set, loads it, registers
  ''' its nodes and renders the start page. When loading or rendering throws, it writes an error
  ''' page into sbDocumentText instead and leaves boInit False, so a later call tries again.
  ''' </summary>
  Public Overrides Function Init(ByVal iStartupPage As Integer) As Boolean

    If Not Me.boInit Then

      'Adattiamo il file per l'html
      Dim sWebPath As String = Application.StartupPath & "\Resources\WEB\"
      Dim sFileNameHTML As String = String.Empty
      If Me.GUIDMacchina = Guid.Empty Then
        Me.TempFile = sWebPath & "index.tmp.html"
        ' The template file name is looked up through BaseApp.GetString rather than written as a
        ' literal, so each string table can name its own file.
        sFileNameHTML = BaseApp.GetString("index.html")
      Else
        Me.TempFile = sWebPath & "indexm.tmp.html"
        sFileNameHTML = BaseApp.GetString("indexm.html")
      End If

      'Carichiamo la pagina master dal file main
      Try
        Me.htmPagina.Load(sWebPath & sFileNameHTML)
        'Parsiamo i contenuti string delle file HTML e XML
        If Me.priInitNodi() Then
          ' GoToPage is called with auto-refresh off, so the start page is built and saved but no
          ' refresh is raised here. boInit becomes True only when priInitNodi found the html and
          ' body elements.
          Me.GoToPage(iStartupPage, False)
          Me.boInit = True
        End If
      Catch ex As Exception
        'Tentativo di mostrare la home page
        Me.sbDocumentText = New StringBuilder(1024)
        ' The fallback page shows the exception message, the web folder path and the stack trace.
        ' Only its title changes between the general home and the machine home.
        If Me.GUIDMacchina = Guid.Empty Then
          Me.sbDocumentText.Append("<html><head>")
          Me.sbDocumentText.AppendFormat("<title>{0} Home - Errore di caricamento</title>", BaseApp.Current.PublicName) 'Impostiamo il titolo della home
          Me.sbDocumentText.Append("</head><body>")
          Me.sbDocumentText.Append("Impossibile mostrare la home.<br><br>")
          Me.sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, sWebPath, ex.StackTrace) 'Scriviamo il messaggio di errore
          Me.sbDocumentText.Append("</body></html>")
        Else
          Me.sbDocumentText.Append("<html><head>")
          Me.sbDocumentText.Append("<title>Home Macchina - Errore di caricamento</title>") 'Impostiamo il titolo della home
          Me.sbDocumentText.Append("</head><body>")
          Me.sbDocumentText.Append("Impossibile mostrare la home.<br><br>")
          Me.sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, sWebPath, ex.StackTrace) 'Scriviamo il messaggio di errore
          Me.sbDocumentText.Append("</body></html>")
        End If
      End Try
    End If

    Return Me.boInit

  End Function

  ''' <summary>
  ''' Opens the general or machine home on page 0.
  ''' </summary>
  Public Overrides Function Init() As Boolean
    Return Me.Init(0)
  End Function

  ''' <summary>
  ''' Prepares the search results variant. It loads the search template, hooks the engine's state
  ''' event, registers the status, results and pages containers and writes the searched text into
  ''' title and heading. The temp file is saved and a refresh raised only if everything succeeded; a
  ''' failure produces the same error page as the other overload.
  ''' </summary>
  Public Overrides Function Init(ByRef cExternalEngine As absSearchEngine) As Boolean

    If Not Me.boInit Then

      'Impostiamo i dati di base per il motore di ricerca
      Dim sWebPath As String = Application.StartupPath & "\Resources\WEB\"
      Dim sFileNameHTML As String = String.Empty

      ' Search output uses its own temp file, so running a search never overwrites the saved home
      ' pages.
      Me.TempFile = sWebPath & "search.tmp.html"
      sFileNameHTML = BaseApp.GetString("search.html")

      Try
        'Impostiamo il motore di ricercha che verrà utilizzato
        Me.cEngine = cExternalEngine
        ' This handler attaches and detaches the result and indicator handlers as the engine
        ' changes state, so it must be hooked before the search starts.
        AddHandler Me.cEngine.RunningStateChanged, AddressOf Me.cEngine_RunningStateChanged

        'Carichiamo la pagina master dal file main
        Me.htmPagina.Load(sWebPath & sFileNameHTML)
        'Parsiamo i contenuti string delle file HTML e XML
        If Me.priInitNodi() Then
          'Adattiamo il documento in maniera tale che le navigazioni vengano salvate nella cronologia
          Dim colNodes As DHtmlParser.DHtmlNodeCollection = Me.FavouriteNodes("content").Nodes
          'Cerchiamo il primo elemento DIV contenuto
          For Each domn As DHtmlParser.Node.DHtmlNode In colNodes
            ' The first element child of content is registered as the wide column and its own
            ' first element child as the gradient box. The template must keep that nesting,
            ' otherwise the following Nodes access throws and the error page is built.
            If TypeOf domn Is DHtmlParser.Node.DHtmlElement Then
              Me.FavouriteNodes("wd75") = DirectCast(domn, DHtmlParser.Node.DHtmlElement)
              Exit For
            End If
          Next
          Dim colNodes2 As DHtmlParser.DHtmlNodeCollection = Me.FavouriteNodes("wd75").Nodes
          'Cerchiamo il primo elemento DIV contenuto
          For Each domn As DHtmlParser.Node.DHtmlNode In colNodes2
            If TypeOf domn Is DHtmlParser.Node.DHtmlElement Then
              Me.FavouriteNodes("wd75gradient") = DirectCast(domn, DHtmlParser.Node.DHtmlElement)
              Exit For
            End If
          Next
          Dim colNodes3 As DHtmlParser.DHtmlNodeCollection = Me.FavouriteNodes("wd75gradient").Nodes
          Dim domnContent3 As DHtmlParser.Node.DHtmlElement
          'Cerchiamo il primo elemento DIV contenuto
          For Each domn As DHtmlParser.Node.DHtmlNode In colNodes3
            ' Only direct element children of the gradient box are inspected. Those with id
            ' status, results or pages are registered under exactly those keys, which
            ' cEngine_ChangingIndicate, SearchPageIndex and the pager write into.
            If TypeOf domn Is DHtmlParser.Node.DHtmlElement Then
              domnContent3 = DirectCast(domn, DHtmlParser.Node.DHtmlElement)
              If domnContent3.Attributes.HasAttribute("id") Then
                Dim sID As String = domnContent3.Attributes.Item("id").Value
                'Controlliamo se devo toccare come caz quell'id
                Select Case sID
                  Case "status", "results", "pages"
                    Me.FavouriteNodes(sID) = domnContent3
                End Select
              End If
            End If
          Next
          'Aggiorniamo il doc del titolo della pagina con il testo che stiamo cercando
          Dim domnTItle As DHtmlParser.Node.DHtmlElement = Me.FavouriteNodes("title")
          Dim domnH2 As DHtmlParser.Node.DHtmlElement = Me.FavouriteNodes("h2")
          Dim domnTest As DHtmlParser.Node.DHtmlElement
          ' Both title and heading get the same text: the string-table word for the search, then
          ' the searched text in single quotes. A node whose first child is not a text node keeps
          ' its template text.
          For Each domnTest In {domnTItle, domnH2}
            If domnTest.Nodes.Item(0) IsNot Nothing AndAlso TypeOf domnTest.Nodes.Item(0) Is DHtmlText Then
              Dim domnText As DHtmlParser.Node.DHtmlText = domnTest.Nodes.Item(0)
              If domnTest.Name = "title" Then
                domnText.Text = String.Concat(BaseApp.GetString("Cerca"), " '", Me.cEngine.SearchedText, "' ")
              ElseIf domnTest.Name = "h2" Then
                domnText.Text = String.Concat(BaseApp.GetString("Cerca"), " '", Me.cEngine.SearchedText, "' ")
              End If
            End If
          Next

          'Ho fatto tutto quello che c'è da fare con successo
          Me.boInit = True
        End If
      Catch ex As Exception
        'Tentativo di mostrare la home page
        Me.sbDocumentText = New StringBuilder(1024)
        If Me.GUIDMacchina = Guid.Empty Then
          Me.sbDocumentText.Append("<html><head>")
          Me.sbDocumentText.AppendFormat("<title>{0} Home - Errore di caricamento</title>", BaseApp.Current.PublicName) 'Impostiamo il titolo della home
          Me.sbDocumentText.Append("</head><body>")
          Me.sbDocumentText.Append("Impossibile mostrare la home.<br><br>")
          Me.sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, sWebPath, ex.StackTrace) 'Scriviamo il messaggio di errore
          Me.sbDocumentText.Append("</body></html>")
        Else
          Me.sbDocumentText.Append("<html><head>")
          Me.sbDocumentText.Append("<title>Home Macchina - Errore di caricamento</title>") 'Impostiamo il titolo della home
          Me.sbDocumentText.Append("</head><body>")
          Me.sbDocumentText.Append("Impossibile mostrare la home.<br><br>")
          Me.sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, sWebPath, ex.StackTrace) 'Scriviamo il messaggio di errore
          Me.sbDocumentText.Append("</body></html>")
        End If
      Finally
        ' Saving happens in Finally so that every successful path writes the file and OnRefresh(0)
        ' asks the host to reload it. After a failure nothing is saved and the error text stays in
        ' sbDocumentText.
        If Me.boInit Then
          Me.htmPagina.Save(Me.TempFile)
          Me.OnRefresh(0)
        End If
      End Try

    End If

    Return Me.boInit

  End Function

#End Region

#Region " SyncMacchine "

  ''' <summary>
  ''' Reloads DataSource from storage through the Factory. With no machine selected it reloads all
  ''' machines with their standard links. With a machine selected it reloads the standards, that
  ''' machine with its links and technical file, and, if the machine has a GUID_SchemaVR, that
  ''' schema's row and its docFTVR hierarchy. Any exception is logged and reported as False.
  ''' </summary>
  Public Overrides Function SyncMacchine() As Boolean
    Dim boRet As Boolean = False
    Try
      ' Creo istanza dataObject macchine
      Dim doMacchine As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("Macchina")
      If Me.GUIDMacchina = Guid.Empty Then
        ' Filla macchine generiche e norme
        Using cmdExec As New DataObjectCommand("FillMacchinaNull", Nothing, New String() {"Macchina", "relMacchinaNorma", _
                                                                                         "Statistiche"})
          ' ClearBeforeFill on the command and on relMacchinaNorma empties those tables before the
          ' fill, so rows no longer in storage do not remain in DataSource.
          cmdExec.LoadParameters.ClearBeforeFill = True
          cmdExec.LoadParameters("relMacchinaNorma").ClearBeforeFill = True
          ' Unknown goes with the Nothing key passed to FillMacchinaNull; the machine-specific
          ' fill below uses Item together with a GUID key.
          cmdExec.KeyType = enKeyType.Unknown
          doMacchine.Fill(Me.DataSource, cmdExec)
        End Using
      Else
        ' Filla Norme
        Dim doNormeANull As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("Norma")

        Using cmdExec As New DataObjectCommand("FillNorme", Nothing, New String() {"Norma", _
                                                                                   "Statistiche"})
          cmdExec.LoadParameters.ClearBeforeFill = True
          cmdExec.KeyType = enKeyType.Unknown
          doNormeANull.Fill(Me.DataSource, cmdExec)
        End Using

        ' Filla macchine
        Using cmdExec As New DataObjectCommand("FillMacchina", Me.GUIDMacchina, New String() {"Macchina", "relMacchinaNorma", _
                                                                                              "FascicoloTecnico", "Statistiche"})
          cmdExec.LoadParameters.ClearBeforeFill = True
          cmdExec.LoadParameters("relMacchinaNorma").ClearBeforeFill = True
          cmdExec.LoadParameters("FascicoloTecnico").ClearBeforeFill = True
          ' Item pairs with the single GUID key given to FillMacchina; the three named tables are
          ' cleared before they are filled.
          cmdExec.KeyType = enKeyType.Item
          doMacchine.Fill(Me.DataSource, cmdExec)
        End Using

        'Ricerca della macchina selezionata nel DataSource
        Dim rowMac As cemfuDataSet.MacchinaRow = Me.DataSource.Macchina.FindByGUID(Me.GUIDMacchina)

        ' The machine is looked up after its fill, so the schema step sees the fresh row. A
        ' machine missing from storage leaves rowMac Nothing, and no schema data is loaded.
        If rowMac IsNot Nothing Then
          If Not rowMac.IsGUID_SchemaVRNull Then
            ' Filla schemaFT
            Dim schemaGUID As Guid = rowMac.GUID_SchemaVR
            ' Creo istanza dataObject schema
            Dim doSchemaFT As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("FascicoloTecnico")
            Using cmdExec As New DataObjectCommand("FillSchemaFT", schemaGUID, New String() {"FascicoloTecnico", _
                                                                                             "Statistiche"})
              ' ClearBeforeFill False keeps the FascicoloTecnico rows just loaded for the machine,
              ' so the schema row is added next to them instead of replacing them.
              cmdExec.LoadParameters.ClearBeforeFill = False
              cmdExec.LoadParameters("FascicoloTecnico").ClearBeforeFill = False
              cmdExec.KeyType = enKeyType.Item
              doSchemaFT.Fill(Me.DataSource, cmdExec)
            End Using

            ' Creo istanza dataObject fascicolo
            Dim doFT As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("docFTVR")
            ' Filla la VR
            Using cmdExec As New DataObjectCommand("FillSchema", schemaGUID, New String() {"docFTVR", _
                                                                                           "docFTVRScheda", _
                                                                                           "docFTVRSchedaAR", _
                                                                                           "docFTVRSchedaARCampo", _
                                                                                           "Statistiche"})
              ' The four docFTVR tables are each cleared before this fill, so they hold only the
              ' rows of the current schema afterwards.
              cmdExec.LoadParameters("docFTVR").ClearBeforeFill = True
              cmdExec.LoadParameters("docFTVRScheda").ClearBeforeFill = True
              cmdExec.LoadParameters("docFTVRSchedaAR").ClearBeforeFill = True
              cmdExec.LoadParameters("docFTVRSchedaARCampo").ClearBeforeFill = True
              cmdExec.KeyType = enKeyType.Item
              doFT.Fill(Me.DataSource, cmdExec)
            End Using
          End If
        End If
      End If

      'Sync avvenute con successo
      boRet = True
    Catch ex As Exception
      'Sync non avvenute con successo
      boRet = False
      ' Errors are logged and not rethrown; GoToPage calls this during auto-refresh and renders
      ' from whatever DataSource still holds.
      BaseApp.Current.GlobalLogger.Append(ex)
    End Try
    Return boRet
  End Function

  ''' <summary>
  ''' Sends the Macchina, relMacchinaNorma and Statistiche tables of DataSource to the Macchina data
  ''' object's Update with the UpdateMacchine command. Exceptions are logged and reported as False.
  ''' </summary>
  Public Overrides Function UpdateMacchine() As Boolean
    Dim boRet As Boolean = False
    Try
      ' Creo istanza dataObject macchine, schema e fascicolo
      Dim doMacchine As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("Macchina")

      ' Filla macchine generiche e norme
      Using cmdExec As New DataObjectCommand("UpdateMacchine", If(Me.GUIDMacchina <> Guid.Empty, Me.GUIDMacchina, Guid.Empty), New String() {"Macchina", "relMacchinaNorma", _
                                                                                                                                            "Statistiche"})

        ' The conditional that builds the key yields GUIDMacchina in both branches, so the empty
        ' GUID is passed when no machine is selected.
        doMacchine.Update(Me.DataSource, cmdExec)
      End Using
      'Sync avvenute con successo
      boRet = True
    Catch ex As Exception
      'Sync non avvenute con successo
      boRet = False
      BaseApp.Current.GlobalLogger.Append(ex)
    End Try
    Return boRet
  End Function

#End Region

#Region " CreateURL "

  ''' <summary>
  ''' Builds a menu link whose path is the page number and whose query is the parameters joined with
  ''' no separator. For example, page MacchineRecenti with 10 gives path 1 and query ?10. Integer
  ''' arguments from callers are converted to strings at the call. Navigate passes the whole query
  ''' back as a single parameter, so only one parameter is meaningful.
  ''' </summary>
  Public Function CreateURL(ByVal iPagina As absHomeGenerator.enHomeMenu, ByVal ParamArray sPara() As String) As String
    'Creiamo la stringa d'invocazione della pagina
    Dim sPagina As String = CInt(iPagina).ToString
    Dim sPara1 As String = String.Empty
    If sPara.Length > 0 Then
      For i As Integer = 0 To sPara.Length - 1
        sPara1 += sPara(i)
      Next
    End If
    'Creiamo l'URI che verrà utilizzato per la navigazione interna
    Dim uriNavigate As New UriBuilder("http:", "menu.cem", 80, sPagina, "?" & sPara1)
    ' UriBuilder leaves the default port 80 out of the text, so the link has the form scheme,
    ' host, page and query.
    Return uriNavigate.Uri.ToString
  End Function

  ''' <summary>
  ''' Passes the empty GUID as GUIDSEL, which Navigate treats as no selection when opening a
  ''' document.
  ''' </summary>
  Public Function CreateURL(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal iFinestra As absHomeGenerator.enTipoFinestraLink) As String
    Return Me.CreateURL(sOggetto, gGUID, Guid.Empty, iFinestra)
  End Function

  ''' <summary>
  ''' Fills the object link pattern: Finestra is the window kind's number, Oggetto is the object
  ''' name and both GUIDs are written in their standard text form. For example, a Documento link for
  ''' Norma gets path 3 and Oggetto=Norma.
  ''' </summary>
  Public Function CreateURL(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal gGUIDSel As Guid, ByVal iFinestra As absHomeGenerator.enTipoFinestraLink) As String
    'Creiamo una lista che ci occorre per popolare l'URI
    Dim ldicPara As New Dictionary(Of String, String)
    Dim sURI As String = String.Empty
    'Scriviamo i parametri e la tipologia di oggetto
    ldicPara.Add("Finestra", CInt(iFinestra).ToString)
    ldicPara.Add("Oggetto", sOggetto)
    ldicPara.Add("GUID", gGUID.ToString)
    ldicPara.Add("GUIDSEL", gGUIDSel.ToString)
    ' The pattern's text is expanded through UriTemplate with a dictionary resolver, and Navigate
    ' parses links with the same pattern, so these keys must match the pattern's placeholders
    ' exactly.
    sURI = Me.upObjectURI.ToString
    'Creiamo il resolver per sostituire i valori ottenuti
    Dim varResolver As IResolver = New clDictionaryResolver(ldicPara)
    Return UriTemplate.Expand(sURI, varResolver)
  End Function

#End Region

#Region " Navigate "

  ''' <summary>
  ''' Dispatches a clicked link by its host: menu changes page, help opens a help topic, ctrl raises
  ''' the abort event and object opens an application window. It returns True for these four hosts,
  ''' even when an object link lacks the expected values, and False for any other host.
  ''' </summary>
  Public Overrides Function Navigate(ByVal uURL As System.Uri) As Boolean
    Dim boRet As Boolean = False
    If uURL.Host = "menu.cem" Then
      Dim iSegment As Integer = 0
      If uURL.Segments.Length > 1 Then
        ' Only the first character of the segment is read: a path /3 selects page 3, a two-digit
        ' path keeps only its first digit, and a non-digit makes CInt throw.
        iSegment = CInt(uURL.Segments(1).Substring(0, 1))
      End If
      If Not String.IsNullOrEmpty(uURL.Query) Then
        ' The query without its leading question mark becomes the only page parameter, for example
        ' 20 from ?20. With a query, auto-refresh is requested explicitly.
        boRet = Me.GoToPage(iSegment, True, uURL.Query.Substring(1))
      Else
        boRet = Me.GoToPage(iSegment)
      End If
    ElseIf uURL.Host = "help.cem" Then
      Dim sHHTopic As String = String.Empty
      If uURL.Segments.Length > 1 Then
        sHHTopic = uURL.Segments(1)
        ' A topic name without extension gets .htm appended, so /intro opens intro.htm. A link
        ' with no segment passes an empty topic.
        If Not sHHTopic.EndsWith(".htm") Then
          sHHTopic += ".htm"
        End If
      End If
      Help.ShowHelp(clThreadSafeCalls.MainForm, BaseApp.HelpFile, HelpNavigator.Topic, sHHTopic)
      boRet = True
    ElseIf uURL.Host = "ctrl.cem" Then
      Dim sControllo As String = String.Empty
      If uURL.Segments.Length > 1 Then
        sControllo = uURL.Segments(1)
      End If
      ' Both stop and start raise the same abort event; any other word is ignored, yet True is
      ' still returned.
      If sControllo = "stop" Or sControllo = "start" Then
        Me.OnAbortBackgroundThread()
      End If
      boRet = True
    ElseIf uURL.Host = "object.cem" Then
      ' The pattern parse yields the placeholder values by name. A link without a numeric
      ' Finestra, or without Oggetto, does nothing but still counts as handled.
      Dim ldicURI As Dictionary(Of String, String) = DirectCast(Me.upObjectURI.Parse(uURL.ToString), Dictionary(Of String, String))
      If ldicURI.ContainsKey("Finestra") AndAlso IsNumeric(ldicURI.Item("Finestra")) Then
        Dim iTipoFinestra As enTipoFinestraLink = CInt(ldicURI.Item("Finestra"))
        Dim gGUID As Guid = Guid.Empty
        Dim gGUIDSel As Guid = Guid.Empty
        Dim sOggetto As String = String.Empty
        If ldicURI.ContainsKey("Oggetto") Then
          sOggetto = ldicURI.Item("Oggetto")
          If ldicURI.ContainsKey("GUID") Then
            ' New Guid throws on text that is not a GUID, and that exception leaves Navigate.
            gGUID = New Guid(ldicURI.Item("GUID"))
          End If
          If ldicURI.ContainsKey("GUIDSEL") Then
            gGUIDSel = New Guid(ldicURI.Item("GUIDSEL"))
          End If
          Select Case iTipoFinestra
            Case enTipoFinestraLink.Documento
              ' A non-empty selection GUID goes to the document window as GUIDSEL; otherwise the
              ' two-argument overload is used.
              If gGUIDSel <> Guid.Empty Then
                Dim dicParameters As New Dictionary(Of String, Object)(1)
                dicParameters.Add("GUIDSEL", gGUIDSel)
                Me.OnOpenDOC(sOggetto, gGUID, dicParameters)
              Else
                Me.OnOpenDOC(sOggetto, gGUID)
              End If
            ' The management branch always passes an empty view name and a filter that is set only
            ' for Norma and CheckList. The title and list title come from the string table, with a
            ' generic title for other objects.
            Case enTipoFinestraLink.Gestione
              Dim dicParameters As New Dictionary(Of String, Object)
              Dim sWhere As String = String.Empty 'Nessun filtro per la gestione!!!
              If sOggetto = "Utente" Then
                dicParameters.Add(enDefaultParameters.Title.ToString, BaseApp.GetString("Gestione utenti"))
                dicParameters.Add(enDefaultParameters.ListTitle.ToString, BaseApp.GetString("Tutti gli utenti"))
                'Modifichiamo il titolo della UI
                'Stiamo gestendo solamente gli utenti di un'azienda
              ElseIf sOggetto = "Norma" Then
                ' Norma excludes rows whose Tipo is CKL, and CheckList switches to the Norma
                ' object filtered to CKL, so the two lists show disjoint parts of the same table.
                sWhere = " Tipo <> 'CKL' "
                dicParameters.Add(enDefaultParameters.Title.ToString, BaseApp.GetString("Gestione norme"))
                dicParameters.Add(enDefaultParameters.ListTitle.ToString, BaseApp.GetString("Tutte le norme"))
              ElseIf sOggetto = "CheckList" Then
                sOggetto = "Norma" 'Modifichiamo l'oggetto in norma
                sWhere = " Tipo = 'CKL' "
                dicParameters.Add(enDefaultParameters.Title.ToString, BaseApp.GetString("Gestione check list"))
                dicParameters.Add(enDefaultParameters.ListTitle.ToString, BaseApp.GetString("Tutte le check list"))
              Else
                dicParameters.Add(enDefaultParameters.Title.ToString, BaseApp.GetString("Amministrazione") & " " & sOggetto)
                dicParameters.Add(enDefaultParameters.ListTitle.ToString, BaseApp.GetString("Amministrazione") & " " & sOggetto)
              End If
              ' The link's GUID is passed as GUIDSEL; the administration links pass the empty
              ' GUID.
              dicParameters.Add("GUIDSEL", gGUID)
              Me.OnOpenMAN(sOggetto, String.Empty, sWhere, dicParameters)
            Case enTipoFinestraLink.Home
              ' Without an object name only the GUID is passed to the tree-node event; with one,
              ' both are passed.
              If String.IsNullOrEmpty(sOggetto) Then
                Me.OnOpenTreeNode(gGUID)
              Else
                Me.OnOpenTreeNode(sOggetto, gGUID)
              End If
            Case enTipoFinestraLink.NonApplicabile
              ' Opens a window by name, with the GUID as text and the shared DataSource; newres
              ' starts as None and is not read after the call.
              Dim newres As DialogResult = DialogResult.None
              Dim dsSource As cemfuDataSet = Me.DataSource
              Me.OnOpenWIN(sOggetto, gGUID.ToString, dsSource, newres)
            Case enTipoFinestraLink.Proprieta
              Me.OnOpenPRO(sOggetto, gGUID)
          End Select
        End If
      End If
      boRet = True
    End If
    Return boRet
  End Function

  ''' <summary>
  ''' Rebuilds the content area for a page. It resets menu highlighting, writes heading and body
  ''' into sbDocumentText, then in Finally parses that text, registers id-bearing elements under
  ''' content, saves the temp file, optionally raises OnRefresh, and starts background loaders for
  ''' elements whose class is autorefresh. Errors while generating become HTML error blocks, so a
  ''' page is always produced.
  ''' </summary>
  Public Overrides Function GoToPage(ByVal iPagina As Integer, ByVal boAutoRefresh As Boolean, ByVal ParamArray sPara() As String) As Boolean
    Dim boRet As Boolean = False
    ' The page number is stored before anything else so that the news thread can tell whether News
    ' is still on screen when its download ends.
    Me.iPaginaCorrente = iPagina
    Me.sbDocumentText = New StringBuilder(1024)
    Try
      'Svuotiamo la sidebar
      Me.FavouriteNodes("content").Nodes.Clear()

      'Modifichiamo il menu in base alla pagina
      Me.priAggiornaMenu(iPagina)

      ' On browser version 6 or lower the sidebar markup is copied into the content with its id
      ' swapped for layout classes. The replacement matches only the exact opening tag text, so a
      ' sidebar div with extra attributes is copied unchanged.
      If BaseApp.Current.EventMan.IEVersion.Major <= 6 Then
        'In IE6 non esiste il tag aside e pertanto gli stili vengono assegnati ad un banale DIV
        Me.sbDocumentText.AppendLine(DirectCast(Me.FavouriteNodes("sidebar"), DHtmlParser.Node.DHtmlNode).HTML.Replace("<div id=""sidebar"">", "<div class=""width15 floatLeft leftColumn"">"))
      End If

      If Me.GUIDMacchina = Guid.Empty Then

        'Compiliamo il documento HTML in maniera tale da poterlo caricare
        Dim actPagina As clHomeGenerator.enHomeMenu = iPagina
        ' These two wrappers are closed after the page body. The cached news HTML closes them
        ' itself and opens a new pair, which the closing line below then finishes.
        Me.sbDocumentText.AppendLine("<div class='width75 floatRight'>")
        Me.sbDocumentText.AppendLine("<div class='gradient'>")
        Select Case actPagina
          Case enHomeMenu.Home
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Pagina iniziale"), "</h1>"))
          Case enHomeMenu.MacchineRecenti
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Macchine recenti"), "</h1>"))
          Case enHomeMenu.MacchineDaTerminare
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Macchine da terminare"), "</h1>"))
          Case enHomeMenu.Normativa
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Normativa"), "</h1>"))
          Case enHomeMenu.Amministrazione
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Amministrazione"), "</h1>"))
          Case enHomeMenu.Store
            Me.sbDocumentText.AppendLine("<h1>Store</h1>")
          Case enHomeMenu.News
            Me.sbDocumentText.AppendLine("<h1>News</h1>")
          Case enHomeMenu.LinkEsterni
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Link esterni"), "</h1>"))
        End Select
        Call priGeneraHTMLPagina(Me.sbDocumentText, actPagina, sPara)
        Me.sbDocumentText.AppendLine("</div></div>")
      Else

        'Aggiorniamo la UI in tempo reale quando ci spostiamo da una Home qualsiasi
        If boAutoRefresh Then
          ' With auto-refresh a machine home reloads its data first, so the page reflects storage
          ' at this moment. General home pages fill their own tables inside priGeneraHTMLPagina.
          Me.SyncMacchine()
        End If

        'Compiliamo il documento HTML in maniera tale da poterlo caricare
        Me.sbDocumentText.AppendLine("<div class='width75 floatRight'>")
        Me.sbDocumentText.AppendLine("<div class='gradient'>")
        Dim actPagina As clHomeGenerator.enHomeMacchina = iPagina
        Select Case actPagina
          Case enHomeMacchina.Home
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Dati macchina"), "</h1>"))
          Case enHomeMacchina.NormeApplicate
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Norme applicate"), "</h1>"))
          Case enHomeMacchina.FascicoloTecnico
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Fascicolo tecnico"), "</h1>"))
          Case enHomeMacchina.Documentazione
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Documentazione"), "</h1>"))
          Case enHomeMacchina.Manutenzione
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Manutenzione"), "</h1>"))
          Case enHomeMacchina.StatoAvanzamento
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Stato avanzamento"), "</h1>"))
          Case enHomeMacchina.LinkEsterni
            Me.sbDocumentText.AppendLine(String.Concat("<h1>", BaseApp.GetString("Link esterni"), "</h1>"))
        End Select
        ' The number is converted to the base class's machine enum, which the page generator
        ' switches on.
        Call priGeneraHTMLPaginaMacchina(Me.sbDocumentText, CType(actPagina, absHomeGenerator.enHomeMacchina), sPara)
        Me.sbDocumentText.AppendLine("</div></div>")
      End If
      'Operazioni andate a buon fine
      boRet = True
    Catch exWeb As WebException
      'Se otteniamo un webexception allora vuol dire che tentiamo di collegarci
      Me.sbDocumentText.AppendLine("<h3>Errore di collegamento</h3>")
      ' A WebException gets a connection message with its message and status text, appended to
      ' whatever part of the page was already written.
      Me.sbDocumentText.AppendLine("<p>Si e' verificato un errore in fase di caricamento della pagina Web.<br><br>")
      Me.sbDocumentText.AppendLine("<strong>Maggiori dettagli</strong><br>")
      Me.sbDocumentText.AppendFormat("{0}<br>{1}.<br><br>", exWeb.Message, exWeb.Status.ToString)
      ' The cast expects GetProxy to return a WebProxy. A non-null address means a proxy is
      ' configured, which triggers the hint about proxy settings and credentials.
      If DirectCast(BaseApp.Current.MyProxy.GetProxy, WebProxy).Address IsNot Nothing Then
        Me.sbDocumentText.AppendLine("<p>Qualora il collegamento avvenga tramite proxy, assicurarsi che le impostazioni e le credenziali specificate siano corrette.")
      End If
      Exit Try
    Catch ex As Exception
      ' Any other exception gets an error panel inside the usual wrappers, with the message,
      ' source and stack trace.
      Me.sbDocumentText.AppendLine("<div class='width75 floatRight'>")
      Me.sbDocumentText.AppendLine("<div class='gradient'>")
      Me.sbDocumentText.AppendLine("<h2>Errore di caricamento</h2>")
      Me.sbDocumentText.AppendLine("<blockquote class='exclamation'><p>Si e' verificato un errore in fase di caricamento della pagina.</p></blockquote>")
      Me.sbDocumentText.AppendLine("<p><strong>Maggiori dettagli</strong><br>")
      Me.sbDocumentText.AppendFormat("{0}<br><br>{1}<br><br>{2}", ex.Message, ex.Source, ex.StackTrace) 'Scriviamo il messaggio di errore
      Me.sbDocumentText.AppendLine("</p></div></div>")
      Exit Try
    Finally
      'Creiamo una collcontrol per mantenere un riferimento ai nodi che devono essere NOTIFICATI quando modificati
      Dim dicFavouritesParams As New Dictionary(Of String, String)(10)
      ' The generated text is parsed with FastParser. priRecursiveAddToFavourites appends the
      ' top-level nodes to content and registers every element with an id as content.id, or as
      ' parent key dot id when nested under another id.
      Try
        'Creiamo un html document con il possibile html
        Dim domnContent As DHtmlParser.DHtmlNodeCollection = Me.FastParser(Me.sbDocumentText.ToString)

        'Ricerchiamo all'interno dello potenziale contenuto le keys
        Me.priRecursiveAddToFavourites(domnContent, String.Empty, dicFavouritesParams)

        'Salviamo il documento nel file temporaneo
        Me.htmPagina.Save(Me.TempFile)

        'Effettuiamo il refresh delle macchine
        If boAutoRefresh Then
          ' boRet is set again after this, so the result reports whether the document was rebuilt
          ' and saved, even when the body holds an error block.
          Me.OnRefresh(iPagina)
        End If

        'Operazioni svoltee con successo
        boRet = True
      Catch ex As Exception
        'Dobbiamo rimuovere tutti gli elementi dictionary che abbiamo aggiunto
        dicFavouritesParams = Nothing
        ' With the map set to Nothing, the For Each below throws and the inner catch logs it, so
        ' no loader starts after a failed rebuild.
        BaseApp.Current.GlobalLogger.Append(ex)
      Finally
        'Controlliamo e modifichiamo i controlli
        Try
          For Each newkeyvalue As KeyValuePair(Of String, String) In dicFavouritesParams
            ' Only elements whose class is exactly autorefresh start a loader. The loader is
            ' looked up by the element's full key; for example, a div with id store under the
            ' unnamed wrappers is found under content.store.
            If newkeyvalue.Value = "autorefresh" Then
              Dim thrLoaderStart As [Delegate] = Me.BackgroundLoaderDelegate(newkeyvalue.Key)
              ' Only ThreadStart delegates can be started here; a delegate of any other type under
              ' the key is ignored.
              If thrLoaderStart IsNot Nothing AndAlso TypeOf thrLoaderStart Is ThreadStart Then
                ' Each loader gets its own background thread, so an unfinished loader does not
                ' keep the process alive. It takes the application's culture and UI culture so
                ' that its text and formatting match the main thread.
                Dim thrLoader As New Thread(DirectCast(thrLoaderStart, ThreadStart))
                thrLoader.IsBackground = True
                thrLoader.Name = String.Concat("clHomeGenerator.Content.BackgroundLoader.", newkeyvalue.Key)
                thrLoader.CurrentCulture = My.Application.Culture
                thrLoader.CurrentUICulture = My.Application.UICulture
                thrLoader.Start()
              End If
            End If
          Next
        Catch ex2 As Exception
          BaseApp.Current.GlobalLogger.Append(ex2)
        End Try
      End Try
    End Try
    Return boRet
  End Function

  ''' <summary>
  ''' Empties the stored result pages and restarts the per-page counter. SearchPageIndex is left
  ''' unchanged, and the pager is not rebuilt here.
  ''' </summary>
  Public Overrides Sub Reset()
    If Me.lisSearchPages IsNot Nothing AndAlso Me.lisSearchPages.Count > 0 Then
      Me.lisSearchPages.Clear()
    End If
    Me.iResultsInPage = 0
  End Sub

#End Region

#End Region

#Region " Properites "

  ''' <summary>
  ''' Created on first use with the provider name and the application directory; every later call
  ''' reuses the same instance.
  ''' </summary>
  Protected Overrides ReadOnly Property Factory() As Global.Jallavik.DataObjects.Library.DataObjectFactory
    Get
      If Me.cFactory Is Nothing Then
        Me.cFactory = New Global.Jallavik.DataObjects.Library.DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
      End If
      Return Me.cFactory
    End Get
  End Property

  ''' <summary>
  ''' Reading the counter wraps it to 0 once it reaches RESULTS_PER_PAGE, which is what makes
  ''' cEngine_AppendingResult open a new page. After the 20th result the stored value is 20, the
  ''' next read returns 0, a new page starts, and the increment then stores 1.
  ''' </summary>
  Protected Overridable Property ResultsInPage() As Integer
    Get
      If Me.iResultsInPage >= RESULTS_PER_PAGE Then
        Me.iResultsInPage = 0
      End If
      Return Me.iResultsInPage
    End Get
    Set(ByVal value As Integer)
      Me.iResultsInPage = value
    End Set
  End Property

  ''' <summary>
  ''' Default indexer that maps an element key to the delegate GoToPage starts when that element
  ''' renders with class autorefresh. Reading an unknown key, or reading before any assignment,
  ''' returns Nothing.
  ''' </summary>
  Default Protected Overridable Property BackgroundLoaderDelegate(ByVal sKey As String) As [Delegate]
    Get
      Dim delGet As [Delegate] = Nothing
      If Me.dicBackgroundLoaderDelegate IsNot Nothing Then
        If Not Me.dicBackgroundLoaderDelegate.TryGetValue(sKey, delGet) Then
          delGet = Nothing
        End If
      End If
      Return delGet
    End Get
    Set(ByVal value As [Delegate])
      ' The map is created on the first non-Nothing assignment. Later assignments replace an
      ' existing entry, and assigning Nothing removes it.
      If Me.dicBackgroundLoaderDelegate Is Nothing AndAlso value IsNot Nothing Then
        Me.dicBackgroundLoaderDelegate = New Dictionary(Of String, [Delegate])() From {{sKey, value}}
      Else
        If Me.dicBackgroundLoaderDelegate.ContainsKey(sKey) Then
          Me.dicBackgroundLoaderDelegate.Remove(sKey)
        End If
        If value IsNot Nothing Then
          Me.dicBackgroundLoaderDelegate.Add(sKey, value)
        End If
      End If
    End Set
  End Property

#End Region

#Region " PrivateMembers "

  ''' <summary>
  ''' Walks the loaded template once and registers the elements that other methods write into: the
  ''' title, body-level divs and the divs under the page div, top menu anchors, the sidebar heading
  ''' and links, and footer anchors. It also adds the version line to the sidebar and points sidebar
  ''' links at menu pages. It returns True only when html and body elements are found; missing
  ''' optional parts are skipped.
  ''' </summary>
  Private Function priInitNodi() As Boolean

    'Inizializziamo i nostri nodi HTML utili per il funzionamento del tutto
    Dim domnDocument As DHtmlParser.DHtmlNodeCollection = Nothing
    Dim domnDad As DHtmlParser.Node.DHtmlElement = Nothing
    Dim boRet As Boolean = False
    'Andiamo a recuperare gli elementi HTML stessi
    domnDocument = Me.htmPagina.Nodes.FindByName("html")
    If domnDocument IsNot Nothing AndAlso TypeOf domnDocument.Item(0) Is DHtmlParser.Node.DHtmlElement Then
      domnDad = DirectCast(domnDocument.Item(0), DHtmlParser.Node.DHtmlElement)
      ' Both loops exit after their first match, so only the first title of the first head is
      ' registered under title.
      For Each ndHead As DHtmlParser.Node.DHtmlElement In domnDad.Nodes.FindByName("head")
        For Each ndTitle As DHtmlParser.Node.DHtmlElement In ndHead.Nodes.FindByName("title")
          Me.FavouriteNodes("title") = ndTitle
          Exit For
        Next
        Exit For
      Next
      domnDocument = domnDad.Nodes.FindByName("body")
      If domnDocument IsNot Nothing AndAlso TypeOf domnDocument.Item(0) Is DHtmlParser.Node.DHtmlElement Then
        domnDad = DirectCast(domnDocument.Item(0), DHtmlParser.Node.DHtmlElement)
        'Analizziamo gli elementi DIV che sono contenuti dentro il body
        domnDocument = domnDad.Nodes.FindByName("div")
        For Each domnDiv As DHtmlParser.Node.DHtmlNode In domnDocument
          If TypeOf domnDiv Is DHtmlParser.Node.DHtmlElement Then
            Dim domnElement As DHtmlParser.Node.DHtmlElement = DirectCast(domnDiv, DHtmlParser.Node.DHtmlElement)
            If domnElement.Attributes.Count > 0 Then
              ' The key is the lowercased value of the first attribute, which need not be id. For
              ' example, a div written with class x before id y is registered under x.
              Dim sID = domnElement.Attributes.Item(0).Value.ToLowerInvariant
              Me.FavouriteNodes(sID) = domnElement
              'Controlliamo se il tag div rappresenta un div pagina
              If sID = "page" Then
                'Cerchiamo i div al fine di rilevare eventuali alias
                domnDocument = domnElement.Nodes.FindByName("div")
                ' Divs found under the page div are registered by the same first-attribute rule,
                ' which lets the template nest its named sections inside page.
                For Each domnDiv2 As DHtmlParser.Node.DHtmlNode In domnDocument
                  If TypeOf domnDiv2 Is DHtmlParser.Node.DHtmlElement Then
                    Dim domnElement2 As DHtmlParser.Node.DHtmlElement = DirectCast(domnDiv2, DHtmlParser.Node.DHtmlElement)
                    If domnElement2.Attributes.Count > 0 Then
                      Dim sID2 = domnElement2.Attributes.Item(0).Value.ToLowerInvariant
                      Me.FavouriteNodes(sID2) = domnElement2
                    End If
                  End If
                Next
              End If
            End If
          End If
        Next
        'Agganciamoci il di contenente il mainmenu
        Dim domnTop As DHtmlParser.Node.DHtmlElement = Me.FavouriteNodes("mainmenu")
        ' The first ul of mainmenu supplies the top menu. Each item's first anchor gets an empty
        ' class attribute if it has none, so priAggiornaMenu can set class without checking first.
        If domnTop IsNot Nothing Then
          domnDocument = domnTop.Nodes.FindByName("ul")
          If domnDocument IsNot Nothing AndAlso TypeOf domnDocument.Item(0) Is DHtmlParser.Node.DHtmlElement Then
            domnDad = DirectCast(domnDocument.Item(0), DHtmlParser.Node.DHtmlElement)
            Dim i As Integer = 0
            For Each domnLi As DHtmlParser.Node.DHtmlNode In domnDad.Nodes
              If TypeOf domnLi Is DHtmlParser.Node.DHtmlElement Then
                Dim domnElement As DHtmlParser.Node.DHtmlElement = DirectCast(domnLi, DHtmlParser.Node.DHtmlElement)
                'Controlliamo se il tag domnElement è effettivamente un tag li
                Dim domnAncora As DHtmlParser.Node.DHtmlElement = domnElement
                ' A direct element child that is not li is itself used as the anchor. An li
                ' without an anchor is skipped and does not use up an index.
                If domnElement.Name = "li" Then
                  domnDocument = domnElement.Nodes.FindByName("a")
                  If domnDocument.Count > 0 Then
                    domnAncora = DirectCast(domnDocument.Item(0), DHtmlParser.Node.DHtmlElement)
                  Else
                    domnAncora = Nothing
                  End If
                End If
                If domnAncora IsNot Nothing Then
                  If Not domnAncora.Attributes.HasAttribute("class") Then
                    Dim domnAttr As New DHtmlParser.DHtmlAttribute
                    domnAttr.Name = "class"
                    domnAttr.Value = String.Empty
                    domnAncora.Attributes.Add(domnAttr)
                  End If
                  ' The i-th usable item registers its anchor as class{i}top and its element as
                  ' {i}top; for example, the third item gives class2top and 2top.
                  Me.FavouriteNodes("class" & i & "top") = domnAncora
                  Me.FavouriteNodes(i & "top") = domnElement
                  i += 1
                End If
              End If
            Next
          End If
        End If
        'Agganciamoci il div contenente la sidebar
        Dim domnPrimary As DHtmlParser.Node.DHtmlElement = Me.FavouriteNodes("sidebar")
        If domnPrimary IsNot Nothing Then
          'Andiamo a definire un documento temporaneo che ci aiuterà a prendere i tag importanti del nostro html
          Dim sHTML As String = "<i>" & Jallavik.Framework.App.BaseApp.GetString("Versione") & ": " & Application.ProductVersion & "</i>"
          Dim html As DHtmlParser.DHtmlNodeCollection = Me.FastParser(sHTML)
          For Each nodeVersion As DHtmlParser.Node.DHtmlNode In html
            domnPrimary.Nodes.Add(nodeVersion)
          Next
          ' An h2 is preferred and an h1 used otherwise; either one is registered under h2, whose
          ' text priAggiornaMenu and the search Init replace.
          domnDocument = domnPrimary.Nodes.FindByName("h2")
          If domnDocument.Count = 0 Then
            domnDocument = domnPrimary.Nodes.FindByName("h1")
          End If
          If domnDocument IsNot Nothing AndAlso TypeOf domnDocument.Item(0) Is DHtmlParser.Node.DHtmlElement Then
            Me.FavouriteNodes("h2") = DirectCast(domnDocument.Item(0), DHtmlParser.Node.DHtmlElement)
          End If
          ' The first div of the sidebar, or failing that its first ul, holds the sidebar items;
          ' each item's link target is rewritten below.
          domnDocument = domnPrimary.Nodes.FindByName("div")
          If domnDocument.Count = 0 Then
            'Tento di prenderla dal ul
            domnDocument = domnPrimary.Nodes.FindByName("ul")
          End If
          If domnDocument IsNot Nothing AndAlso TypeOf domnDocument.Item(0) Is DHtmlParser.Node.DHtmlElement Then
            domnDad = DirectCast(domnDocument.Item(0), DHtmlParser.Node.DHtmlElement)
            Dim i As Integer = 0
            For Each domnLi As DHtmlParser.Node.DHtmlNode In domnDad.Nodes
              If TypeOf domnLi Is DHtmlParser.Node.DHtmlElement Then
                Dim domnElement As DHtmlParser.Node.DHtmlElement = DirectCast(domnLi, DHtmlParser.Node.DHtmlElement)
                'Controlliamo se il tag domnElement è effettivamente un tag li
                Dim domnAncora As DHtmlParser.Node.DHtmlElement = domnElement
                If domnElement.Name = "li" Then
                  domnDocument = domnElement.Nodes.FindByName("a")
                  If domnDocument.Count > 0 Then
                    domnAncora = DirectCast(domnDocument.Item(0), DHtmlParser.Node.DHtmlElement)
                  Else
                    domnAncora = Nothing
                  End If
                End If
                If domnAncora IsNot Nothing Then
                  'Controlliamo come href il nostro schema
                  If Me.cEngine Is Nothing Then
                    ' In home mode the i-th sidebar link points at menu page i, so the order of
                    ' sidebar items must follow the page enums. For example, the fourth link opens
                    ' page 3. With a search engine, every link goes to the #inizio anchor instead.
                    domnAncora.Attributes.Item("href").Value = CreateURL(CType(i, absHomeGenerator.enHomeMenu))
                  Else
                    domnAncora.Attributes.Item("href").Value = "#inizio"

                  End If
                  ' Here the class attribute goes on the item element, not on the anchor. The
                  ' element is registered as class{i}, which priAggiornaMenu clears and marks
                  ' active, and the anchor under the bare number i.
                  If Not domnElement.Attributes.HasAttribute("class") Then
                    Dim domnAttr As New DHtmlParser.DHtmlAttribute
                    domnAttr.Name = "class"
                    domnAttr.Value = String.Empty
                    domnElement.Attributes.Add(domnAttr)
                  End If
                  Me.FavouriteNodes("class" & i) = domnElement
                  Me.FavouriteNodes(i) = domnAncora
                  i += 1
                End If
              End If
            Next
          End If
        End If
        'Agganciamoci il footer
        Dim domnFooter As DHtmlParser.Node.DHtmlElement = Me.FavouriteNodes("footer")
        ' In the footer's first div the span at index 1 becomes bottommenu. Its anchors are
        ' registered as class0bottom, class1bottom and so on, which the search state handler
        ' rewrites.
        If domnFooter IsNot Nothing Then
          domnDocument = domnFooter.Nodes.FindByName("div")
          If domnDocument IsNot Nothing AndAlso TypeOf domnDocument.Item(0) Is DHtmlParser.Node.DHtmlElement Then
            domnDad = DirectCast(domnDocument.Item(0), DHtmlParser.Node.DHtmlElement)
            domnDocument = domnDad.Nodes.FindByName("span")
            If domnDocument IsNot Nothing AndAlso TypeOf domnDocument.Item(0) Is DHtmlParser.Node.DHtmlElement Then
              domnDad = DirectCast(domnDocument.Item(1), DHtmlParser.Node.DHtmlElement)
              Me.FavouriteNodes("bottommenu") = domnDad
              'Quando troviamo il nostro li caspita, lo analizziamo
              Dim i As Integer = 0
              For Each domnAnchor As DHtmlParser.Node.DHtmlNode In domnDad.Nodes
                If TypeOf domnAnchor Is DHtmlParser.Node.DHtmlElement Then
                  If domnAnchor.NodeName = "a" Then
                    Me.FavouriteNodes("class" & i & "bottom") = DirectCast(domnAnchor, DHtmlParser.Node.DHtmlElement)
                    i += 1
                  End If
                End If
              Next
            End If
          End If
        End If

        'Operazioni svolte con successo
        boRet = True
      End If
    End If


    Return boRet

  End Function

  ''' <summary>
  ''' Clears the class of top anchors class0top to class4top and of sidebar items class0 to class7,
  ''' then marks the page's top item and sidebar item as active and sets a short title and a longer
  ''' heading. Each clearing loop stops at the first missing key.
  ''' </summary>
  Private Sub priAggiornaMenu(ByVal iPagina As Integer)

    'Puliamo lo stato attuale dei menù che adessero sono segnati come
    Dim sTitle As String() = New String(1) {}
    Dim domnParentFavourite As DHtmlParser.Node.DHtmlElement = Nothing
    Dim domnFavourite As DHtmlParser.Node.DHtmlElement = Nothing

    'Prendiamo i menù principali
    Dim i As Integer = 0
    Dim domnNode As DHtmlParser.Node.DHtmlElement
    While (True)
      domnNode = Me.FavouriteNodes("class" & i & "top")
      If domnNode Is Nothing Then
        Exit While
      Else
        domnNode.Attributes("class").Value = String.Empty
      End If
      i += 1
      ' The exit test follows the increment, so keys 0 to 4 are processed; the sidebar loop below
      ' covers 0 to 7 the same way.
      If i > 4 Then
        Exit While
      End If
    End While

    'Ripetiamo il procedimento per i sottomenu
    Dim j As Integer = 0
    Dim domnchildNode As DHtmlParser.Node.DHtmlElement
    While (True)
      domnchildNode = Me.FavouriteNodes("class" & j)
      If domnchildNode Is Nothing Then
        Exit While
      Else
        domnchildNode.Attributes("class").Value = String.Empty
      End If
      j += 1
      If j > 7 Then
        Exit While
      End If
    End While

    ' General home: pages 0 to 4 sit under top item 0, while Store, News and links use top items
    ' 1, 2 and 3; the sidebar item number equals the page number. A page outside the enum leaves
    ' both titles Nothing and nothing marked active.
    If Me.GUIDMacchina = Guid.Empty Then
      Select Case CType(iPagina, enHomeMenu)
        Case clHomeGenerator.enHomeMenu.Home
          sTitle(0) = String.Empty
          sTitle(1) = BaseApp.GetString("Pagina iniziale")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class0")
        Case clHomeGenerator.enHomeMenu.MacchineRecenti
          sTitle(0) = BaseApp.GetString("Recenti")
          sTitle(1) = BaseApp.GetString("Macchine recenti")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class1")
        Case clHomeGenerator.enHomeMenu.MacchineDaTerminare
          sTitle(0) = BaseApp.GetString("Da fare")
          sTitle(1) = BaseApp.GetString("Macchine da finire")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class2")
        Case clHomeGenerator.enHomeMenu.Normativa
          sTitle(0) = BaseApp.GetString("Norme")
          sTitle(1) = BaseApp.GetString("Normativa")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class3")
        Case clHomeGenerator.enHomeMenu.Amministrazione
          sTitle(0) = "Admin"
          sTitle(1) = BaseApp.GetString("Amministrazioni")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class4")
        Case clHomeGenerator.enHomeMenu.Store
          sTitle(0) = "Store"
          sTitle(1) = "Store"
          domnParentFavourite = Me.FavouriteNodes("class1top")
          domnFavourite = Me.FavouriteNodes("class5")
        Case clHomeGenerator.enHomeMenu.News
          sTitle(0) = "News"
          sTitle(1) = BaseApp.GetString("Notizie online")
          domnParentFavourite = Me.FavouriteNodes("class2top")
          domnFavourite = Me.FavouriteNodes("class6")
        Case clHomeGenerator.enHomeMenu.LinkEsterni
          sTitle(0) = BaseApp.GetString("Link")
          sTitle(1) = BaseApp.GetString("Collegamenti")
          domnParentFavourite = Me.FavouriteNodes("class3top")
          domnFavourite = Me.FavouriteNodes("class7")
      End Select
    Else
      ' Machine home: pages 0 to 5 sit under top item 0 and the links page under top item 1, again
      ' with the sidebar item number equal to the page number.
      Select Case CType(iPagina, enHomeMacchina)
        Case clHomeGenerator.enHomeMacchina.Home
          sTitle(0) = BaseApp.GetString("Dati")
          sTitle(1) = BaseApp.GetString("Dati macchina")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class0")
        Case clHomeGenerator.enHomeMacchina.NormeApplicate
          sTitle(0) = BaseApp.GetString("Norme applicate")
          sTitle(1) = BaseApp.GetString("Norme applicate")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class1")
        Case clHomeGenerator.enHomeMacchina.FascicoloTecnico
          sTitle(0) = BaseApp.GetString("Fascicolo tecnico")
          sTitle(1) = BaseApp.GetString("Fascicolo tecnico")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class2")
        Case clHomeGenerator.enHomeMacchina.Documentazione
          sTitle(0) = BaseApp.GetString("Documentazione")
          sTitle(1) = BaseApp.GetString("Documentazione")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class3")
        Case clHomeGenerator.enHomeMacchina.Manutenzione
          sTitle(0) = BaseApp.GetString("Manutenzione")
          sTitle(1) = BaseApp.GetString("Manutenzione")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class4")
        Case clHomeGenerator.enHomeMacchina.StatoAvanzamento
          sTitle(0) = BaseApp.GetString("Stato")
          sTitle(1) = BaseApp.GetString("Stato avanzamento")
          domnParentFavourite = Me.FavouriteNodes("class0top")
          domnFavourite = Me.FavouriteNodes("class5")
        Case clHomeGenerator.enHomeMacchina.LinkEsterni
          sTitle(0) = BaseApp.GetString("Link")
          sTitle(1) = BaseApp.GetString("Collegamenti")
          domnParentFavourite = Me.FavouriteNodes("class1top")
          domnFavourite = Me.FavouriteNodes("class6")
      End Select
    End If

    'Se abbiamo recuperato effettivamente l'elemento, lo impostiamo come attivo
    If domnParentFavourite IsNot Nothing Then
      domnParentFavourite.Attributes("class").Value = "active"
    End If
    If domnFavourite IsNot Nothing Then
      domnFavourite.Attributes("class").Value = "active"
    End If

    'Proviamo a modificare anche il resto
    For Each domnNodeActive As DHtmlParser.Node.DHtmlElement In {Me.FavouriteNodes("title"), Me.FavouriteNodes("h2")}
      ' The title receives the short text, which is empty for the general Home page, and the
      ' heading receives the long one. A node whose first child is not text is left unchanged.
      If domnNodeActive.Nodes.Item(0) IsNot Nothing AndAlso TypeOf domnNodeActive.Nodes.Item(0) Is DHtmlText Then
        Dim domnText As DHtmlParser.Node.DHtmlText = domnNodeActive.Nodes.Item(0)
        If domnNodeActive.Name = "title" Then
          domnText.Text = sTitle(0)
        ElseIf domnNodeActive.Name = "h2" Then
          domnText.Text = sTitle(1)
        End If
      End If
    Next

  End Sub

  ''' <summary>
  ''' Appends the body of a general home page to sb, after the h1 that GoToPage wrote. Pages with
  ''' data fill DataSource through the Factory before reading it, and News and Store rely on cached
  ''' HTML. It always returns True, and exceptions propagate to GoToPage, which turns them into an
  ''' error block.
  ''' </summary>
  Private Function priGeneraHTMLPagina(ByVal sb As System.Text.StringBuilder, ByVal iPagina As clHomeGenerator.enHomeMenu, ByVal ParamArray sPara() As String) As Boolean

    'Scegliamo il tipo di pagina in base al valore dell'enum
    Dim actPagina As clHomeGenerator.enHomeMenu = iPagina
    Select Case actPagina
      Case clHomeGenerator.enHomeMenu.Home
        ' The greeting includes My.User.Name when it is not empty and leaves the name out
        ' otherwise.
        If Not String.IsNullOrEmpty(My.User.Name) Then
          sb.AppendFormat("<h2>{0}</h2>", BaseApp.GetStringFormat("Benvenuto in {0}, {1}!", BaseApp.Current.PublicName, My.User.Name))
        Else
          sb.AppendFormat("<h2>{0}</h2>", BaseApp.GetStringFormat("Benvenuto in {0}!", BaseApp.Current.PublicName))
        End If

        Dim boDimostraWindowsVecchio As Boolean = False
        ' Flags old systems: major 5 minor 0, major 5 minor 1 with a build below 2600, and major 6
        ' minor 0 with a build below 6001. For example, 6.0.6000 is flagged and 6.0.6001 is not;
        ' 5.2 and 6.1 or later are never flagged.
        Select Case Environment.OSVersion.Version.Major
          Case 5
            If Environment.OSVersion.Version.Minor = 0 Then
              boDimostraWindowsVecchio = True
            ElseIf Environment.OSVersion.Version.Minor = 1 Then
              boDimostraWindowsVecchio = Environment.OSVersion.Version.Build < 2600
            End If
          Case 6
            If Environment.OSVersion.Version.Minor = 0 Then
              boDimostraWindowsVecchio = Environment.OSVersion.Version.Build < 6001
            End If
        End Select
        sb.AppendLine(Jallavik.Framework.App.BaseApp.GetString("Seleziona una delle opzioni laterali per iniziare a lavorare con le macchine o coi progetti."))
        sb.AppendLine(Jallavik.Framework.App.BaseApp.GetString("Le funzioni News e Link Esterni permettono di accedere alle ultime notizie disponibili per la Normativa.") & "<br><br>")
        If boDimostraWindowsVecchio Then
          sb.AppendFormat("<p><b>Attenzione!</b>La tua versione di Windows (<i>{0}</i>) dalla prossima versione <b>NON</b> sarà più supportata. ", Environment.OSVersion.VersionString)
          sb.AppendLine("Per poter installare i prossimi aggiornamenti occorre una delle seguenti versioni di Windows:</p>")
          sb.AppendLine("<ul><li>Windows XP Service Pack 3 (32 bit)</li>")
          sb.AppendLine("<li>Windows Vista Service Pack 1 o superiore (32/64 bit)</li>")
          sb.AppendLine("<li>Windows 7 (32/64 bit)</li>")
          sb.AppendLine("<li>Windows Server 2003/2008 (32/64 bit)</li></ul>")
        End If
      Case clHomeGenerator.enHomeMenu.MacchineRecenti
        ' The default limit is 10. A numeric first parameter replaces it, and 0 means no limit, so
        ' the link carrying 0 lists every machine.
        Dim iPara As Integer = 10
        If sPara.Length > 0 AndAlso IsNumeric(sPara(0)) Then
          iPara = CType(sPara(0), Integer)
        End If
        If iPara <> 0 Then
          sb.AppendFormat(String.Concat("<h2>", BaseApp.GetString("Ultime {0} macchine modificate"), "</h2>"), iPara)
        Else
          sb.AppendLine(String.Concat("<h2>", BaseApp.GetString("Macchine modificate"), "</h2>"))
        End If
        'Aggiungiamo le opzioni
        sb.AppendFormat(String.Concat("<p><a href=""{0}"">", BaseApp.GetString("Ultime"), " 10</a> - "), Me.CreateURL(iPagina, 10))
        ' The three option links reload this page with 10, RESULTS_PER_PAGE (20) and 0 as the
        ' limit.
        sb.AppendFormat(String.Concat("<a href=""{0}"">", BaseApp.GetString("Ultime"), " 20</a> - "), Me.CreateURL(iPagina, clHomeGenerator.RESULTS_PER_PAGE))
        sb.AppendFormat(String.Concat("<a href=""{0}"">", BaseApp.GetString("Tutte"), "</a></p>"), Me.CreateURL(iPagina, 0))
        'Carichiamo in un ds temporaneo le macchine
        Dim doMacchine As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("Macchina")
        Using cmdExec As New DataObjectCommand("SyncMacchine", Nothing, New String() {"Macchina", "Statistiche"})
          doMacchine.Fill(Me.DataSource, cmdExec)
        End Using
        'Aggiungiamo il sort per le statistiche
        Me.DataSource.Statistiche.DefaultView.Sort = "dtModifica DESC, dtCreazione DESC"
        ' The table's DefaultView gets newest modification first, then newest creation, filtered
        ' to rows whose Tabella is Macchina. DefaultView is shared by every user of the table, so
        ' this sort and filter stay in effect after the page is built.
        Me.DataSource.Statistiche.DefaultView.RowFilter = " Tabella = 'Macchina' "
        Dim dtvStats As DataView = Me.DataSource.Statistiche.DefaultView
        If dtvStats.Count > 0 Then
          Dim iPosizione As Integer = 1
          sb.AppendLine("<table class=""view""><tbody>")
          ' Each row shows its position, the related machine's CI and Tipo when the relation finds
          ' one, the modification time when set, and a Home link to that machine's GUID.
          For Each drvStats As DataRowView In dtvStats
            Dim rowStats As cemfuDataSet.StatisticheRow = drvStats.Row
            sb.AppendLine("<tr>")
            sb.AppendFormat("<td style=""width: 32px;"">{0}</td>", iPosizione)
            If rowStats.GetMacchinaRows.Length > 0 AndAlso rowStats.GetMacchinaRows(0) IsNot Nothing Then
              sb.AppendFormat("<td style=""width: 60%;"">{0}</td>", rowStats.GetMacchinaRows(0).CI)
              sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", rowStats.GetMacchinaRows(0).Tipo)
            End If
            If Not rowStats.IsdtModificaNull Then
              sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", rowStats.dtModifica)
            End If
            sb.AppendFormat("<td style=""width: 32px;""><a href=""{0}"">{1}</a></td>", Me.CreateURL("Macchina", rowStats.GUID, absHomeGenerator.enTipoFinestraLink.Home), "Home")
            sb.AppendLine("</tr>")
            iPosizione += 1
            ' The exit test runs after the increment: with limit 10 the loop stops once position
            ' 10 has been written. A limit of 0 never stops it early.
            If iPara > 0 And iPosizione > iPara Then
              Exit For
            End If
          Next
          sb.AppendLine("</tbody></table>")
        Else
          sb.AppendLine(String.Concat("<p>", BaseApp.GetString("Nessuna macchina presente."), "</p>"))
        End If
      ' Same layout as the recent list, but sorted oldest first, and only machines whose Stato is
      ' set and differs from TER are shown.
      Case clHomeGenerator.enHomeMenu.MacchineDaTerminare
        Dim iPara As Integer = 10
        If sPara.Length > 0 AndAlso IsNumeric(sPara(0)) Then
          iPara = CType(sPara(0), Integer)
        End If
        If iPara <> 0 Then
          sb.AppendFormat(String.Concat("<h2>", BaseApp.GetString("Prime {0} macchine da terminare"), "</h2>"), iPara)
        Else
          sb.AppendLine(String.Concat("<h2>", BaseApp.GetString("Tutte le macchine da terminare"), "</h2>"))
        End If
        'Aggiungiamo le opzioni
        sb.AppendFormat(String.Concat("<p><a href=""{0}"">", BaseApp.GetString("Prime"), " 10</a> - "), Me.CreateURL(iPagina, 10))
        sb.AppendFormat(String.Concat("<a href=""{0}"">", BaseApp.GetString("Prime"), " 20</a> - "), Me.CreateURL(iPagina, clHomeGenerator.RESULTS_PER_PAGE))
        sb.AppendFormat(String.Concat("<a href=""{0}"">", BaseApp.GetString("Tutte"), "</a></p>"), Me.CreateURL(iPagina, 0))
        'Carichiamo in un ds temporaneo le macchine
        Dim doMacchine As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("Macchina")
        Using cmdExec As New DataObjectCommand("SyncMacchine", Nothing, New String() {"Macchina", "Statistiche"})
          doMacchine.Fill(Me.DataSource, cmdExec)
        End Using
        'Aggiungiamo il sort per le statistiche
        Me.DataSource.Statistiche.DefaultView.Sort = "dtModifica ASC, dtCreazione ASC"
        Me.DataSource.Statistiche.DefaultView.RowFilter = " Tabella = 'Macchina' "
        Dim dtvMacc As DataView = Me.DataSource.Statistiche.DefaultView
        If dtvMacc.Count > 0 Then
          Dim iPosizione As Integer = 1
          sb.AppendLine("<table class=""view""><tbody>")
          For Each drvMacc As DataRowView In dtvMacc
            Dim rowMacc As cemfuDataSet.StatisticheRow = drvMacc.Row
            ' A row without a related machine, or with a null Stato or Stato TER, writes nothing
            ' and does not advance the position.
            If rowMacc.GetMacchinaRows.Length > 0 AndAlso _
               rowMacc.GetMacchinaRows(0) IsNot Nothing AndAlso _
               Not rowMacc.GetMacchinaRows(0).IsStatoNull AndAlso _
               rowMacc.GetMacchinaRows(0).Stato <> "TER" Then
              sb.AppendLine("<tr>")
              sb.AppendFormat("<td style=""width: 32px;"">{0}</td>", iPosizione)
              sb.AppendFormat("<td style=""width: 60%;"">{0}</td>", rowMacc.GetMacchinaRows(0).CI)
              sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", rowMacc.GetMacchinaRows(0).Tipo)
              If Not rowMacc.IsdtModificaNull Then
                sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", rowMacc.dtModifica)
              End If
              sb.AppendFormat("<td style=""width: 32px;""><a href=""{0}"">{1}</a></td>", Me.CreateURL("Macchina", rowMacc.GUID, absHomeGenerator.enTipoFinestraLink.Home), "Home")
              sb.AppendLine("</tr>")
              iPosizione += 1
            End If
            ' The limit is tested on every row, skipped ones included, but only written rows move
            ' iPosizione, so the limit counts shown machines.
            If iPara > 0 And iPosizione > iPara Then
              Exit For
            End If
          Next
          sb.AppendLine("</tbody></table>")
        Else
          sb.AppendLine(String.Concat("<p>", BaseApp.GetString("Nessuna macchina presente."), "</p>"))
        End If
      ' Shows two fixed update links, then every loaded standard whose Tipo is not CKL, sorted by
      ' CI, each with a Documento link that opens it.
      Case clHomeGenerator.enHomeMenu.Normativa
        sb.AppendLine(String.Concat("<h2>", BaseApp.GetString("Aggiornamenti"), "</h2>"))
        sb.Append("<b>")
        sb.AppendLine(BaseApp.GetString("Norme armonizzate"))
        sb.Append(": ")
        sb.Append("</b><a href=""http://www.norme-support.example/it/ultime-comunicazioni-norme-armonizzate"">")
        sb.Append(BaseApp.GetString("Ultime comunicazioni"))
        sb.AppendLine("<br></a><b>")
        sb.AppendLine(BaseApp.GetString("Altre norme"))
        sb.Append(": ")
        sb.Append("</b><a href=""http://www.norme-support.example/it/file-cem"">")
        sb.Append(BaseApp.GetString("Norme CEM"))
        sb.AppendLine("<br></a>")
        sb.AppendLine(String.Concat("<h2>", BaseApp.GetString("Norme presenti"), "</h2>"))

        'Recuperiamo l'elenco delle norme
        Dim doNorme As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("Norma")
        Using cmdExec As New DataObjectCommand("SyncNorme", Nothing, New String() {"Norma", "Statistiche"})
          doNorme.Fill(Me.DataSource, cmdExec)
        End Using
        'Effettuiamo un controllo per controllare se c'è qualcosa
        If Me.DataSource.Norma.Rows.Count > 0 Then
          ' The emptiness test counts every Norma row, check lists included, while the table lists
          ' only rows whose Tipo is not CKL.
          sb.AppendLine("<table class=""view""><tbody>")
          ' Null CI, Area and DS print as empty cells, so every row keeps four columns.
          For Each dtrNorma As cemfuDataSet.NormaRow In Me.DataSource.Norma.Select(" Tipo <> 'CKL' ", " CI ASC ")
            sb.AppendLine("<tr>")
            sb.AppendFormat("<td style=""width: 30%;"">{0}</td>", If(dtrNorma.IsCINull, String.Empty, dtrNorma.CI))
            sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", If(dtrNorma.IsAreaNull, String.Empty, dtrNorma.Area))
            sb.AppendFormat("<td style=""width: 50%;"">{0}</td>", If(dtrNorma.IsDSNull, String.Empty, dtrNorma.DS))
            sb.AppendFormat("<td style=""width: 32px;""><a href=""{0}"">{1}</a></td>", Me.CreateURL("Norma", dtrNorma.GUID, absHomeGenerator.enTipoFinestraLink.Documento), "Apri")
            sb.AppendLine("</tr>")
          Next
          sb.AppendLine("</tbody></table>")
        Else
          sb.AppendLine(String.Concat("<p>", BaseApp.GetString("Nessuna norma presente."), "</p>"))
        End If
      ' Administration links: Norma, CheckList and Utente open as Gestione, which Navigate titles
      ' and filters, while norPericolo, norCartello and FascicoloTecnico open as Documento windows
      ' with the empty GUID.
      Case clHomeGenerator.enHomeMenu.Amministrazione
        sb.AppendLine(String.Concat("<h2>", BaseApp.GetString("Operazioni di amministrazione"), "</h2>"))
        sb.AppendLine("<ul>")
        sb.AppendFormat(String.Concat("<li><a href=""{0}"">", Jallavik.Framework.App.BaseApp.GetString("Gestione norme"), "</a>"), Me.CreateURL("Norma", Guid.Empty, absHomeGenerator.enTipoFinestraLink.Gestione))
        sb.AppendLine("</li>")
        sb.AppendFormat(String.Concat("<li><a href=""{0}"">", Jallavik.Framework.App.BaseApp.GetString("Gestione check list"), "</a>"), Me.CreateURL("CheckList", Guid.Empty, absHomeGenerator.enTipoFinestraLink.Gestione))
        sb.AppendLine("</li>")
        sb.AppendFormat(String.Concat("<li><a href=""{0}"">", Jallavik.Framework.App.BaseApp.GetString("Gestione pericoli"), "</a>"), Me.CreateURL("norPericolo", Guid.Empty, absHomeGenerator.enTipoFinestraLink.Documento))
        sb.AppendLine("</li>")
        sb.AppendFormat(String.Concat("<li><a href=""{0}"">", Jallavik.Framework.App.BaseApp.GetString("Gestione segnaletica"), "</a>"), Me.CreateURL("norCartello", Guid.Empty, absHomeGenerator.enTipoFinestraLink.Documento))
        sb.AppendLine("</li>")
        sb.AppendFormat(String.Concat("<li><a href=""{0}"">", Jallavik.Framework.App.BaseApp.GetString("Gestione sezioni"), "</a>"), Me.CreateURL("FascicoloTecnico", Guid.Empty, absHomeGenerator.enTipoFinestraLink.Documento))
        sb.AppendLine("</li>")
        sb.AppendFormat(String.Concat("<li><a href=""{0}"">", Jallavik.Framework.App.BaseApp.GetString("Gestione utenti"), "</a>"), Me.CreateURL("Utente", Guid.Empty, absHomeGenerator.enTipoFinestraLink.Gestione))
        sb.AppendLine("</li>")
        sb.AppendLine("</ul>")

      ' With no store HTML available, the notice text is stored in sLoadedStore, written to the
      ' page, and boLoadedStore is set.
      Case clHomeGenerator.enHomeMenu.Store
        Dim html As String = String.Empty
        If String.IsNullOrEmpty(html) Then
          sLoadedStore = String.Concat("<h2>", BaseApp.GetString("Avviso"), "</h2>", BaseApp.GetString("Non ci sono ancora prodotti Jallavik disponibili sullo Store della tua regione."))
          'Stampiamo il nostro errore
          sb.AppendLine(sLoadedStore)
          'Operazioni effettuate con successo
          boLoadedStore = True
        Else
          'Operazioni effettuate con successo
          sb.AppendLine(html)
          If Not boLoadedStore Then
            Dim del As New ThreadStart(Sub()
                                         Me.boLoadedStore = True
                                         Try
                                           'Generiamo la sezione store e la sostituiamo a quella presente nel contenuto
                                           Me.sLoadedStore = Me.priGeneraHTMLStore("iTunes.Updated")
                                           Dim domnStore As DHtmlParser.Node.DHtmlElement = Me.FavouriteNodes("content.store")
                                           If domnStore IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.sLoadedStore) Then
                                             Dim colStore As DHtmlParser.DHtmlNodeCollection = Me.FastParser(Me.sLoadedStore)
                                             If colStore IsNot Nothing AndAlso colStore.Count > 0 AndAlso TypeOf colStore.Item(0) Is DHtmlParser.Node.DHtmlElement Then
                                               Dim domnNewStore As DHtmlParser.Node.DHtmlElement = DirectCast(colStore.Item(0), DHtmlParser.Node.DHtmlElement)
                                               Dim iIndex As Integer = DirectCast(domnStore, DHtmlParser.Node.DHtmlNode).Parent.Nodes.IndexOf(DirectCast(domnStore, DHtmlParser.Node.DHtmlNode))
                                               If iIndex > 0 Then
                                                 DirectCast(domnStore, DHtmlParser.Node.DHtmlNode).Parent.Nodes.Insert(iIndex, DirectCast(domnNewStore, DHtmlParser.Node.DHtmlNode))
                                                 DirectCast(domnStore, DHtmlParser.Node.DHtmlNode).Parent.Nodes.RemoveAt(iIndex + 1)
                                                 Me.FavouriteNodes("content.store") = domnNewStore
                                               End If
                                             End If
                                             Me.OnRefreshNode("store")
                                           End If
                                         Catch ex As Exception
                                         End Try
                                       End Sub)
            Me.BackgroundLoaderDelegate("content.store") = del
          End If
        End If
      ' Cached news HTML is reused on later visits. Otherwise a loading notice with an animated
      ' bar is shown, and a download thread is started unless one already exists. When the thread
      ' finishes it re-renders News, which then takes the cached branch.
      Case clHomeGenerator.enHomeMenu.News
        If Not String.IsNullOrEmpty(sLoadedNews) Then
          sb.AppendLine(sLoadedNews)
        Else
          sb.Append("<h2>")
          sb.Append(BaseApp.GetString("Caricamento in corso..."))
          sb.AppendLine("</h2><p>")
          sb.Append(BaseApp.GetString("Attendi mentre il sistema carica le news da Internet"))
          sb.AppendLine("</p>")
          sb.Append("<p><img src=""img/loader01.gif"" width=""220"" height=""19"" alt=""progressbar"" /></p>")
          ' thrBackgroundNews stays set after a successful download, so the feed is fetched only
          ' once per instance. After a failure priGeneraHTMLNews clears it, so the next visit
          ' tries again.
          If Me.thrBackgroundNews Is Nothing Then
            'Scarichiamo tutto il file estraendo il body
            Me.thrBackgroundNews = New Thread(AddressOf Me.priGeneraHTMLNews)
            Me.thrBackgroundNews.CurrentCulture = My.Application.Culture
            Me.thrBackgroundNews.CurrentUICulture = My.Application.UICulture
            Me.thrBackgroundNews.IsBackground = True
            Me.thrBackgroundNews.Name = "BackgroundNews"
            Me.thrBackgroundNews.Start()
          End If
        End If
      ' Static list of external sites. The first two targets come from the string table under
      ' Link.2 and Link.1, and the rest are written as literals.
      Case clHomeGenerator.enHomeMenu.LinkEsterni
        'Scriviamo l'html dei link esterni
        sb.AppendLine(String.Concat("<h2>", BaseApp.GetString("Collegamenti esterni"), "</h2>"))
        Dim sURL As String = Jallavik.Framework.App.BaseApp.GetString("Link.2")
        sb.Append("<a href=""")
        sb.Append(sURL)
        sb.AppendLine(""">")
        sb.AppendLine("<b>www.sicurezza-ambiente.example</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<i>Safety & Environmental</i>")
        sb.AppendLine("<p>Il sito vetrina della nostra azienda ma anche un portale di contenuti in ambito di sicurezza e ambiente. ")
        sb.AppendLine("Numerosi documenti sono inseriti costantemente e resi scaricabili agli utenti.</p>")
        sURL = Jallavik.Framework.App.BaseApp.GetString("Link.1")
        sb.Append("<a href=""")
        sb.Append(sURL)
        sb.AppendLine(""">")
        sb.AppendLine("<b>www.norme-support.example</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<i>Software support</i>")
        sb.AppendLine("<p>Sito tematico sul software da cui è possibile scaricare aggiornamenti continui del programma e inerenti alla normativa vigente.</p>")

        sb.AppendLine("<a href=""http://www.eur-lex.europa.eu"">")
        sb.AppendLine("<b>www.eur-lex.europa.eu</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<i>EUR-Lex</i>")
        sb.AppendLine("<p>EUR-Lex offre un accesso gratuito al diritto dell'Unione europea e ad altri documenti dell'UE considerati di dominio pubblico. Sul sito è possibile leggere informazioni sul diritto, sulle procedure legislative e sulle istituzioni dell'UE. Si può accedere ad una selezione di nuovi documenti a partire dalla pagina iniziale o percorrere le cartelle tematiche.</p>")


        sb.AppendLine("<a href=""http://www.cen.eu"">")
        sb.AppendLine("<b>www.cen.eu</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<i>European Committee for Standardisation</i>")
        sb.AppendLine("<p>CEN is a business facilitator in Europe, removing trade barriers for European industry and consumers. Its mission is to foster the European economy in global trading, the welfare of European citizens and the environment. Through its services it provides a platform for the development of European Standards and other technical specifications.</p>")

        sb.AppendLine("<a href=""http://www.cenelec.eu"">")
        sb.AppendLine("<b>www.cenelec.eu</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<i>European Committee for Electrotechnical Standardisation</i>")
        sb.AppendLine("<p>CENELEC prepare voluntary electrotechnical standards that help develop the Single European Market/European Economic Area for electrical and electronic goods and services removing barriers to trade, creating new markets and cutting compliance costs.</p>")


        sb.AppendLine("<a href=""http://www.etsi.org"">")
        sb.AppendLine("<b>www.etsi.org</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<i>European Telecommunications Standards Institute</i>")
        sb.AppendLine("<p>ETSI produces globally-applicable standards for Information and Communications Technologies (ICT), including fixed, mobile, radio, converged, broadcast and internet technologies.</p>")

        sb.AppendLine("<a href=""http://ec.europa.eu/growth/sectors/"">")
        sb.AppendLine("<b>http://ec.europa.eu/growth/sectors/</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<p> The Directorate-General (DG) for Internal Market, Industry, Entrepreneurship and SMEs is the European Commission service responsible for:</p>")

        sb.AppendLine("<ul>")
        sb.AppendLine("<li>completing the Internal Market for goods and services;</li>")
        sb.AppendLine("<li>helping turn the EU into a smart, sustainable, and inclusive economy by implementing the industrial and sectorial policies of the flagship Europe 2020 initiative;</li>")
        sb.AppendLine("<li>fostering entrepreneurship and growth by reducing the administrative burden on small businesses; facilitating access to funding for small and medium-sized enterprises (SMEs); and supporting access to global markets for EU companies. All of these actions are encapsulated in the Small Business Act;</li>")
        sb.AppendLine("<li>generating policy on the protection and enforcement of industrial property rights, coordinating the EU position and negotiations in the international intellectual property rights (IPR) system, and assisting innovators on how to effectively use IP rights;</li>")
        sb.AppendLine("<li>delivering the EU's space policy via the two large-scale programmes Copernicus (European Earth observation satellite system) and Galileo (European global navigation satellite system), as well research actions to spur technological innovation and economic growth.</li>")
        sb.AppendLine("</ul>")
        sb.AppendLine("<a href=""http://www.iso.org"">")
        sb.AppendLine("<b>www.iso.org</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<i>International Organization for Standardization</i>")
        sb.AppendLine("<p>ISO, <b>International Organization for Standardization</b>, is the world's largest developer and publisher of International Standards.</p>")

        sb.AppendLine("<p>ISO is a network of the national standards institutes of 163 countries, one member per country, with a Central Secretariat in Geneva, Switzerland, that coordinates the system.</p>")

        sb.AppendLine("<p>ISO is a non-governmental organization that forms a bridge between the public and private sectors. On the one hand, many of its member institutes are part of the governmental structure of their countries, or are mandated by their government. On the other hand, other members have their roots uniquely in the private sector, having been set up by national partnerships of industry associations.</p>")

        sb.AppendLine("<p>Therefore, ISO enables a consensus to be reached on solutions that meet both the requirements of business and the broader needs of society.</p>")


        sb.AppendLine("<a href=""http://www.iec.ch"">")
        sb.AppendLine("<b>www.iec.ch</b><br>")
        sb.AppendLine("</a>")
        sb.AppendLine("<i>International Electrotechnical Commission</i>")
        sb.AppendLine("<p>The IEC, <b>International Electrotechnical Commission</b>, is the leading global organization that publishes consensus-based International Standards and manages conformity assessment systems for electric and electronic products, systems and services, collectively known as electrotechnology.</p>")

        sb.AppendLine("<p>IEC publications serve as a basis for national standardization and as references when drafting international tenders and contracts.</p>")
        sb.AppendLine("<p>The International Electrotechnical Commission (IEC) members come from all around the world. While each member is different, they do have one thing in common: all of them represent the entire range of electrotechnical interests in their country, companies and businesses, industry associations, educational bodies, governmental and regulatory bodies, for example. All stakeholders are brought together through the country's member National Committee.</p>")
      ' Page numbers outside the enum get an under-construction page instead of an error.
      Case Else
        sb.AppendLine("<h2>Pagina in costruzione</h2>")
        sb.AppendLine("<p>Pagina in costruzione.</p>")
        sb.AppendLine("<img src=""img/underc.gif"" width=""339"" height=""330"" alt=""In costruzione"" />")
    End Select

    Return True
  End Function

  ''' <summary>
  ''' Builds a store section from JSON found under sKey in the JSONStrings locale table: the row's
  ''' DS text when present, otherwise a download from its URL column through the application proxy.
  ''' Software and ebook items go into two lists. The section is returned only when at least two
  ''' items were written; otherwise, or after a logged exception, the result is an empty string.
  ''' </summary>
  Private Function priGeneraHTMLStore(ByVal sKey As String) As String
    Dim sb As New System.Text.StringBuilder(1024)
    Dim boGenerated As Boolean = False
    Try
      'Creiamo la sezione per la pagina dello store ITunes
      sb.Append("<div id=""store"" ")
      ' The section's div has id store, and while boLoadedStore is False it also gets class
      ' autorefresh, so GoToPage would start the loader registered under that element's key.
      If Not Me.boLoadedStore Then
        sb.Append(" class=""autorefresh"" ")
      End If
      sb.AppendLine(">")
      If Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables.Contains("JSONStrings") Then
        Dim rowJSON As DataRow = Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables("JSONStrings").Rows.Find(sKey)
        If rowJSON IsNot Nothing Then
          ' Inline JSON in DS takes precedence; an empty or null DS causes the download.
          Dim sContent As String = If(rowJSON.IsNull("DS"), String.Empty, rowJSON.Item("DS").ToString.Trim)
          If String.IsNullOrEmpty(sContent) Then
            'Analizziamo il file e andiamo a cercare l'url scritto ed adattiamolo
            Dim reqWeb As WebRequest = WebRequest.Create(rowJSON.Item("URL").ToString)
            reqWeb.Proxy = Jallavik.Framework.App.BaseApp.Current.MyProxy.GetProxy
            'Effettuiamo il download
            Dim respWeb As WebResponse = reqWeb.GetResponse()
            Using readerStream As New StreamReader(respWeb.GetResponseStream())
              sContent = readerStream.ReadToEnd()
            End Using
          End If
          'Proviamo a parsare il contenuto attraverso JSON
          Dim dicConvert As Dictionary(Of String, Object) = TryCast(Jallavik.Framework.Data.JSON.JSON.Instance.Parse(sContent), Dictionary(Of String, Object))
          If dicConvert IsNot Nothing AndAlso dicConvert.Count > 0 Then
            Dim lArray As ArrayList = Nothing
            ' results must hold an array; each entry is checked on its own for being an object.
            If dicConvert.TryGetValue("results", lArray) Then
              'Abbiamo trovato l'oggetto results che rigurada effettivamente i risultati di itunes
              'Vediamo come elaborarci meglio su iTunes Store e AppStore
              Dim sbAppStore As New StringBuilder("<h2>App Store</h2>Tutte le app di Jallavik per il tuo iPad o iPhone.")
              Dim sbiTunesStore As New StringBuilder("<h2>iBooks Store</h2>Raccolta di libri e materiale pubblicato da Jallavik e disponibile su iTunes Store.")
              Dim idx As Integer = 0
              Dim idx2 As Integer = 0
              ' idx counts software entries and idx2 ebook entries; kind is compared in lower
              ' case, so mixed-case kinds are accepted.
              For Each obj As Object In lArray
                If TypeOf obj Is Dictionary(Of String, Object) Then
                  Dim dicResults As Dictionary(Of String, Object) = obj
                  'L'obj è un dictionary associato allo store, proviamo a capire di che tipo
                  Dim sKind As String = String.Empty
                  If dicResults.TryGetValue("kind", sKind) AndAlso (sKind.ToLowerInvariant = "ebook" Or sKind.ToLowerInvariant = "software") Then
                    'Carichiamo il sb
                    Dim sb2 As StringBuilder = Nothing
                    If sKind.ToLowerInvariant = "software" Then
                      sb2 = sbAppStore
                      idx += 1
                    Else
                      sb2 = sbiTunesStore
                      idx2 += 1
                    End If
                    'Risorsa appropriata, carichiamoci un pò di roba identica per tutti per le prossime operazioni
                    Dim sartistName As String = String.Empty
                    Dim sprice As String = String.Empty
                    Dim nPrice As Single = 0
                    Dim sdescription As String = String.Empty
                    Dim dtReleaseDate As DateTime = DateTime.MinValue
                    Dim scurrency As String = String.Empty
                    Dim strackName As String = String.Empty
                    Dim sartistViewUrl As String = String.Empty
                    Dim sartworkUrl60 As String = String.Empty
                    Dim sartworkUrl100 As String = String.Empty
                    Dim strackViewUrl As String = String.Empty
                    Dim saverageUserRating As String = String.Empty
                    Dim nRating As Single = 0
                    Dim nUserRatingCount As Integer = 0
                    If Not dicResults.TryGetValue("artistName", sartistName) Then
                      sartistName = String.Empty
                    End If
                    If sartistName = "Certfico S.r.l." Then
                      sartistName = "Jallavik s.r.l."
                    End If
                    If Not dicResults.TryGetValue("price", sprice) Then
                      nPrice = 0
                    Else
                      ' The price text has its dot replaced by a comma before the implicit
                      ' conversion to Single, so for example 4.99 becomes 4,99 and is then parsed
                      ' with the thread's current culture.
                      nPrice = sprice.Replace("."c, ","c)
                    End If
                    If Not dicResults.TryGetValue("description", sdescription) Then
                      sdescription = String.Empty
                    End If
                    ' releaseDate is read through a ByRef conversion into DateTime; when the key
                    ' is missing the value stays MinValue, which suppresses the publication line
                    ' below.
                    If Not dicResults.TryGetValue("releaseDate", dtReleaseDate) Then
                      dtReleaseDate = DateTime.MinValue
                    End If
                    If Not dicResults.TryGetValue("currency", scurrency) Then
                      scurrency = String.Empty
                    End If
                    If Not dicResults.TryGetValue("trackName", strackName) Then
                      strackName = String.Empty
                    End If
                    If Not dicResults.TryGetValue("artistViewUrl", sartistViewUrl) Then
                      sartistViewUrl = String.Empty
                    End If
                    If Not dicResults.TryGetValue("artworkUrl60", sartworkUrl60) Then
                      sartworkUrl60 = String.Empty
                    End If
                    If Not dicResults.TryGetValue("artworkUrl100", sartworkUrl100) Then
                      sartworkUrl100 = String.Empty
                    End If
                    If Not dicResults.TryGetValue("trackViewUrl", strackViewUrl) Then
                      strackViewUrl = String.Empty
                    End If
                    If Not dicResults.TryGetValue("averageUserRating", saverageUserRating) Then
                      nRating = 0
                    Else
                      nRating = saverageUserRating.Replace("."c, ","c)
                    End If
                    If Not dicResults.TryGetValue("userRatingCount", nUserRatingCount) Then
                      nUserRatingCount = 0
                    End If
                    ' Descriptions over 255 characters are cut to their first 255 characters with
                    ' an ellipsis appended.
                    If sdescription.Length > 255 Then
                      sdescription = sdescription.Substring(0, 255) & "..."
                    End If
                    'Scriviamo in html
                    sb2.Append("<h4>")
                    sb2.AppendFormat("<a href=""{0}"">{1}</a>", strackViewUrl, strackName)
                    If Not String.IsNullOrEmpty(sartistName) Then
                      sb2.AppendFormat(" <a href=""{0}"">({1})</a> ", sartistViewUrl, sartistName)
                    End If
                    sb2.AppendLine("</h4>")
                    sb2.AppendLine("<div class=""width15 floatLeft leftColumn"">")
                    ' Software entries use artworkUrl60 and ebooks use artworkUrl100; an image is
                    ' written only when that URL is present.
                    If sKind.ToLowerInvariant = "software" Then
                      If Not String.IsNullOrEmpty(sartworkUrl60) Then
                        sb2.AppendFormat("<a href=""{0}""><p class=""alignRight""><img src=""{1}"" alt=""{2}"" /></p></a>", strackViewUrl, sartworkUrl60, strackName)
                      End If
                    Else
                      If Not String.IsNullOrEmpty(sartworkUrl100) Then
                        sb2.AppendFormat("<a href=""{0}""><p class=""alignRight""><img src=""{1}"" alt=""{2}"" /></p></a>", strackViewUrl, sartworkUrl100, strackName)
                      End If
                    End If
                    sb2.AppendLine("</div>")
                    sb2.AppendLine("<div class=""width75 floatLeft"">")
                    If Not String.IsNullOrEmpty(sdescription) Then
                      ' Only a fixed set of simple tags is removed and line breaks become spaces,
                      ' so the description sits in one italic line.
                      sdescription = sdescription.Replace("<p>", String.Empty)
                      sdescription = sdescription.Replace("</p>", String.Empty)
                      sdescription = sdescription.Replace("<b>", String.Empty)
                      sdescription = sdescription.Replace("</b>", String.Empty)
                      sdescription = sdescription.Replace("<i>", String.Empty)
                      sdescription = sdescription.Replace("</i>", String.Empty)
                      sdescription = sdescription.Replace("<br/>", " ")
                      sdescription = sdescription.Replace("<br>", " ")
                      sb2.AppendFormat("<i>{0}</i><br>", sdescription)
                    End If
                    ' A positive price shows the currency and at most two decimals, for example
                    ' 4.5 printed as 4.5; otherwise a free download link to the same item page is
                    ' shown.
                    If nPrice > 0 Then
                      sb2.AppendFormat("<b><a href=""{0}"">{1} {2}</a></b><br>", strackViewUrl, scurrency, nPrice.ToString("#0.##"))
                    Else
                      sb2.AppendFormat("<b><a href=""{0}"">Download gratuito</a></b><br>", strackViewUrl)
                    End If
                    If dtReleaseDate <> DateTime.MinValue Then
                      sb2.AppendFormat("<b>Pubblicato in data: </b>{0}<br>", dtReleaseDate.ToString("dd/MM/yyyy"))
                    End If
                    ' A rating appears only with at least one review and an average of 4 or more,
                    ' and the review count is added from 30 reviews up. For example, 4.5 from 12
                    ' reviews shows 4.5 stars without a count.
                    If nUserRatingCount > 0 AndAlso nRating >= 4 Then
                      sb2.AppendFormat("<b>Valutazione: </b>{0} stelle", nRating.ToString("#.#"))
                      If nUserRatingCount >= 30 Then
                        sb2.AppendFormat(" ({0} recensioni)", nUserRatingCount.ToString)
                      End If
                      sb2.AppendLine("<br>")
                    End If
                    sb2.AppendLine("</div>")
                    sb2.AppendLine("<div class=""clear""></div>")
                  End If
                End If
              Next

              If idx > 0 Then
                sb.Append(sbAppStore.ToString)
              End If
              If idx2 > 0 Then
                sb.Append(sbiTunesStore.ToString)
              End If
              ' At least two items in total are required; a single item is treated like none and
              ' discarded in Finally.
              boGenerated = (idx + idx2) >= 2
            End If
          End If
        End If
      End If
    Catch ex As Exception
      boGenerated = False
      BaseApp.Current.GlobalLogger.Append(ex)
    Finally
      ' Without generation the whole builder, opening div included, is cleared, so callers get an
      ' empty string; otherwise the section div is closed.
      If Not boGenerated Then
        sb.Clear()
      Else
        'Chiudiamo la sezione store
        sb.Append("</div>")
      End If
    End Try
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Runs on thrBackgroundNews. It reads the feed named by Link.News, builds an index of titles
  ''' that point at in-page anchors plus the encoded text of each item, stores the HTML in
  ''' sLoadedNews, and asks the UI thread to re-render News if that page is still current.
  ''' </summary>
  Private Sub priGeneraHTMLNews()
    Dim sb As New StringBuilder(1024)
    Dim boNewsError As Boolean = False
    Try
      'Andiamo a prendere il file dalle risorse
      Dim sRSSFeed As String = BaseApp.GetString("Link.News")
      Dim lis As ArrayList = New clRSSChannel(sRSSFeed).GetChannelItems
      'Segniamo tutti i tag importanti
      Dim sbIndice As New StringBuilder(1024)
      Dim sbNews As New StringBuilder(1024)
      Dim i = 0
      'Ciclando i nodi carichiamo il tutto
      For Each item As clRSSItem In lis
        ' Items are numbered from 1; number n is both the index link target #n and the anchor name
        ' written before the item.
        i += 1
        sbIndice.AppendFormat("<li><a href=""#{0}"">{1}</a></li>", i, WebUtility.HtmlEncode(Convert.ToString(item.Title)))
        sbIndice.AppendLine()
        sbNews.AppendLine("<blockquote class='rss'>")
        ' Title and description are HTML-encoded, so markup in the feed appears as text; the site
        ' link goes through priLinkNews.
        sbNews.AppendFormat("<a name=""{0}""></a><h4>{1}</h4><p><a href=""{2}"">", i, WebUtility.HtmlEncode(Convert.ToString(item.Title)), priLinkNews(Convert.ToString(item.Link)))
        sbNews.Append(BaseApp.GetString("Vai al sito"))
        sbNews.Append("</a> - <a href=""#indice"">")
        sbNews.Append(BaseApp.GetString("Indice"))
        sbNews.Append("</a></p>")
        sbNews.AppendLine()
        sbNews.AppendFormat("{0}", WebUtility.HtmlEncode(Convert.ToString(item.Description)))
        sbNews.AppendLine("</blockquote>")
      Next

      'Scriviamo le prime s
      sb.AppendLine("<a name=""indice""></a>")
      sb.AppendFormat("<h2>{0}</h2>", BaseApp.GetString("Indice delle news"))
      sb.AppendFormat("<p>{0}:</p>", BaseApp.GetString("Fai click su una delle voci dell'indice per visualizzare la relativa notizia"))
      sb.AppendLine("<ul>")
      sb.AppendLine(sbIndice.ToString)
      sb.AppendLine("</ul>")
      sb.AppendFormat("<p>{0}</p>", BaseApp.GetString("Il servizio è offerto dal sito www.cem4.eu."))
      ' The index is closed with the two wrapper divs GoToPage opened, then a new wrapper pair is
      ' opened for the news text, which GoToPage's own closing tags finish.
      sb.AppendLine("</div></div>")

      sb.AppendLine("<div class='width75 floatRight'>")
      sb.AppendLine("<div class='gradient'>")
      sb.AppendFormat("<h2>{0}</h2>", BaseApp.GetString("Testo delle news"))
      sb.AppendLine(sbNews.ToString)

    Catch ex As Exception
      ' On any error the partial output is dropped and replaced with a heading and the encoded
      ' exception message.
      boNewsError = True
      BaseApp.Current.GlobalLogger.Append(ex)
      sb.Clear()
      sb.AppendLine("<h2>Errore di caricamento</h2>")
      sb.AppendFormat("<p>{0}</p>", WebUtility.HtmlEncode(ex.Message))
    Finally
      'Salviamo l'html in una variabile associata, rifacciamo la pagina di News (sul thread della UI) solo se e' quella mostrata
      Me.sLoadedNews = sb.ToString
      ' The text is stored before the refresh is requested, so the re-render shows it; the page is
      ' re-rendered only if News is still the current page.
      Dim delRefresh As New MethodInvoker(Sub() If Me.iPaginaCorrente = clHomeGenerator.enHomeMenu.News Then Me.GoToPage(clHomeGenerator.enHomeMenu.News))
      ' Off the UI thread the refresh goes through clThreadSafeCalls.Invoke, because GoToPage
      ' rebuilds the shared document and raises events for the host. After an error the cache and
      ' the thread are cleared, so the next News visit downloads again.
      If clThreadSafeCalls.InvokeRequired Then clThreadSafeCalls.Invoke(delRefresh) Else delRefresh()
      If boNewsError Then
        Me.sLoadedNews = String.Empty
        Me.thrBackgroundNews = Nothing
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Only absolute http or https links are kept, HTML-encoded for the attribute; anything else,
  ''' such as a relative link or another scheme, points back to the index anchor.
  ''' </summary>
  Private Function priLinkNews(ByVal sLink As String) As String
    Dim uLink As Uri = Nothing
    If Uri.TryCreate(sLink, UriKind.Absolute, uLink) AndAlso (uLink.Scheme = Uri.UriSchemeHttp OrElse uLink.Scheme = Uri.UriSchemeHttps) Then
      Return WebUtility.HtmlEncode(uLink.AbsoluteUri)
    End If
    Return "#indice"
  End Function

  ''' <summary>
  ''' Appends the body of a machine home page for GUIDMacchina. Most pages read rows already in
  ''' DataSource, which SyncMacchine fills when GoToPage auto-refreshes; the technical file page
  ''' fills its own tables. It always returns True.
  ''' </summary>
  Private Function priGeneraHTMLPaginaMacchina(ByVal sb As StringBuilder, ByVal iPagina As absHomeGenerator.enHomeMacchina, ByVal ParamArray sPara() As String) As Boolean

    'Scegliamo il tipo di pagina in base al valore dell'enum
    Dim actPagina As absHomeGenerator.enHomeMacchina = iPagina
    Select Case actPagina
      Case absHomeGenerator.enHomeMacchina.Home
        'Andiamo a recuperare l'oggetto macchina e scriviamo i dati
        Dim rowMac As cemfuDataSet.MacchinaRow = Me.DataSource.Macchina.FindByGUID(Me.GUIDMacchina)
        ' A machine missing from DataSource gets a not-found heading instead of its data.
        If rowMac IsNot Nothing Then
          'Recuperi il GUID della Direttiva che i strumenti si aprono da soli 
          Dim gGUIDDirettiva As Guid = Guid.Empty

          Dim appCEM As CEMApp = CEMApp.Current

          'Andiamo a visualizzare il titolo, la tipologia, la matricola e ....
          sb.AppendFormat("<h2>{0}</h2>", appCEM.GetStringByRow("labEtichettaMacchina", "ReportZZZ", "Dati tecnici e metodi"))
          sb.AppendLine("<table class=""view""><tbody>")
          ' Every data line uses this row template, with the label in the right-aligned header
          ' cell and the value in the wide cell; a null field prints an empty value.
          Dim sModel As String = "<tr><th style=""width:30%;text-align:right""><b>{0}</b></th><td style=""width: 70%"">{1}</td></tr>"
          'Stampiamo il CI della macchina
          If Not rowMac.IsCINull Then
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaCIDettagli", "ReportZZZ", "Nome:"), rowMac.CI)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaCIDettagli", "ReportZZZ", "Nome:"), String.Empty)
          End If
          'Stampiamo il tipo prodotto della macchina
          If Not rowMac.IsTipoProdottoNull Then
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaTipoProdottoDettagli", "ReportZZZ", "Prodotto:"), rowMac.TipoProdotto)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaTipoProdottoDettagli", "ReportZZZ", "Prodotto:"), String.Empty)
          End If
          'Stampiamo il tipo della macchina
          If Not rowMac.IsTipoNull Then
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaTipoDettagli", "ReportZZZ", "Modello:"), rowMac.Tipo)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaTipoDettagli", "ReportZZZ", "Modello:"), String.Empty)
          End If

          'Stampiamo la matricola della macchina
          If Not rowMac.IsMatricolaNull Then
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaMatricolaDettagli", "ReportZZZ", "Matricola:"), rowMac.Matricola)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaMatricolaDettagli", "ReportZZZ", "Matricola:"), String.Empty)
          End If

          'Stampiamo la revisione della macchina
          If Not rowMac.IsRevisioneNull Then
            ' The revision prints alone, or followed by its date in dd/MM/yyyy when the date is
            ' set.
            Dim sRev As String = If(rowMac.IsdtRevisioneNull, rowMac.Revisione, rowMac.Revisione & " - " & rowMac.dtRevisione.ToString("dd/MM/yyyy"))
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaRevisioneDettagli", "ReportZZZ", "Revisione:"), sRev)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaRevisioneDettagli", "ReportZZZ", "Revisione:"), String.Empty)
          End If

          'Stampiamo l'annodi costruzione della macchina
          If Not rowMac.IsAnnoNull Then
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaAnnoDettagli", "ReportZZZ", "Anno di costruzione:"), rowMac.Anno)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaAnnoDettagli", "ReportZZZ", "Anno di costruzione:"), String.Empty)
          End If

          'Stampiamo la direttiva della macchina
          If Not rowMac.IsGUIDDirettivaNull Then
            ' The directive line: the GUID registered globally for the older directive key prints
            ' a fixed label. Otherwise the Norma row is looked up; when it is missing the newer
            ' directive label is printed, and when found its CI is printed with its localization
            ' in capitals, IT when null.
            gGUIDDirettiva = rowMac.GUIDDirettiva
            If gGUIDDirettiva = BaseApp.Current.GlobalGUID("98/37/CE") Then
              sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaDirettivaDettagli", "ReportZZZ", "Direttiva:"), BaseApp.GetString("Dir. 98/37/CE"))
            Else
              Dim dtrDirettiva As cemfuDataSet.NormaRow = Me.DataSource.Norma.FindByGUID(gGUIDDirettiva)
              If dtrDirettiva Is Nothing Then
                sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaDirettivaDettagli", "ReportZZZ", "Direttiva:"), BaseApp.GetString("Dir. 2006/42/CE"))
              Else
                Dim sCI As String = If(dtrDirettiva.IsCINull, String.Empty, dtrDirettiva.CI)
                Dim sLocalizzazione As String = If(dtrDirettiva.IsLocalizzazioneNull, "IT", dtrDirettiva.Localizzazione.ToUpperInvariant)
                sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaDirettivaDettagli", "ReportZZZ", "Direttiva:"), sCI & " (" & sLocalizzazione & ")")
              End If
            End If
          End If

          'Stampiamo il fabbricante della macchina
          If Not rowMac.IsMarchioNull Then
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaMarchioDettagli", "ReportZZZ", "Fabbricante:"), rowMac.Marchio)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaMarchioDettagli", "ReportZZZ", "Fabbricante:"), String.Empty)
          End If

          'Stampiamo gli usi previsti della macchina
          If Not rowMac.IsUsoNull Then
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaUsoDettagli", "ReportZZZ", "Uso previsto:"), rowMac.Uso)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaUsoDettagli", "ReportZZZ", "Uso previsto:"), String.Empty)
          End If

          'Stampiamo la descrizione della macchina
          If Not rowMac.IsDSNull Then
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaDSDettagli", "ReportZZZ", "Descrizione:"), rowMac.DS)
          Else
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMacchinaDSDettagli", "ReportZZZ", "Descrizione:"), String.Empty)
          End If
          sb.AppendLine("</tbody></table>")


          'Indichiamo la procedura di certificazione si basa sull'allegato IV o meno
          sb.AppendFormat("<h2>{0}</h2>", appCEM.GetStringByRow("labProcedura", "ReportZZZ", "Procedura di certificazione"))
          sb.AppendLine("<table class=""view""><tbody>")
          sb.AppendFormat(sModel, String.Empty, Me.priGeneraProcedura(rowMac))
          sb.AppendLine("</tbody></table>")


          'La sola presenza del z0 rende difficile la cosa
          If gGUIDDirettiva <> BaseApp.Current.GlobalGUID("98/37/CE") Then
            ' The CE marking section is skipped only for the older directive. A machine without a
            ' directive keeps gGUIDDirettiva empty, which differs from that GUID, so the section
            ' is shown.
            Dim dtrSchemaft As cemfuDataSet.FascicoloTecnicoRow = If(rowMac.IsGUID_SchemaVRNull, Nothing, Me.DataSource.FascicoloTecnico.FindByGUID(rowMac.GUID_SchemaVR))
            sb.AppendFormat("<h2>{0}</h2>", appCEM.GetStringByRow("labProcessoMarcaturaCE", "ReportZZZ", "Processo di Marcatura CE"))
            sb.AppendLine("<table class=""view""><tbody>")
            'Stampiamo i metodi di valutazione dei rischi e vedi un pò che stampiamo come EN ISO 12100
            sb.AppendFormat("<tr><th style=""width: 30%;text-align:right""><b>{0}</b><td><td style=""width: 70%""><td></tr>", appCEM.GetStringByRow("labValutazioneRischi", "ReportZZZ", "Valutazione dei rischi"))
            If dtrSchemaft Is Nothing Then
              sb.AppendFormat(sModel, appCEM.GetStringByRow("labVRRESSNormeCI", "ReportZZZ", "VR RESS/Norme"), appCEM.GetStringByRow("labVRRESSNormeDS", "ReportZZZ"))
              sb.AppendFormat(sModel, appCEM.GetStringByRow("labENISOCI", "ReportZZZ", "EN ISO 12100"), appCEM.GetStringByRow("labENISODS", "ReportZZZ"))
            Else
              Dim sTitolo As String = If(dtrSchemaft.IsTitoloNull, String.Empty, dtrSchemaft.Titolo)
              ' For schema type SC1 the schema's own title and method text come first and the EN
              ' ISO line second; for any other type the EN ISO line comes first and the schema
              ' title is followed by the field list from priGeneraElencoCampiMetodo.
              If dtrSchemaft.Tipo = "SC1" Then
                sb.AppendFormat(sModel, sTitolo, appCEM.GetStringByRow("labMetodoClassicoDS", "ReportZZZ"))
                sb.AppendFormat(sModel, appCEM.GetStringByRow("labENISOCI", "ReportZZZ", "EN ISO 12100"), appCEM.GetStringByRow("labENISODS", "ReportZZZ"))
              Else
                sb.AppendFormat(sModel, appCEM.GetStringByRow("labENISOCI", "ReportZZZ", "EN ISO 12100"), appCEM.GetStringByRow("labENISODS", "ReportZZZ"))
                sb.AppendFormat(sModel, sTitolo, priGeneraElencoCampiMetodo(dtrSchemaft))
              End If
            End If
            sb.AppendFormat(sModel, appCEM.GetStringByRow("labMetodoIbridoCI", "ReportZZZ", "ISO/TR 14121-2"), appCEM.GetStringByRow("labMetodoIbridoDS1", "ReportZZZ") & "<br><br>" & appCEM.GetStringByRow("labMetodoIbridoDS2", "ReportZZZ").Replace(Environment.NewLine, "<br>"))
            sb.AppendLine("</tbody></table>")

            'Andiamo ad aggiungere anche il pezzo dell'ibrido importantissimo
            sb.AppendLine("<table class=""view""><tbody>")
            ' An empty or Italian localisation selects the ibridoit cell, and any other value
            ' selects ibridoen.
            If String.IsNullOrEmpty(BaseApp.Localisation) OrElse BaseApp.Localisation.ToLowerInvariant = "it" Then
              'Stampiamo solo metodo IBRIDO.IT
              sb.AppendLine("<tr><td class=""ibridoit""></tr>")
            Else
              sb.AppendLine("<tr><td class=""ibridoen""></tr>")
            End If
            sb.AppendLine("</tbody></table>")
          End If
        Else
          sb.Append(String.Concat("<h2>", BaseApp.GetString("Macchina non trovata"), "</h2>"))
        End If
      ' Lists the standards linked to the machine through relMacchinaNorma. The selection link
      ' opens the frmtoolnorme window as NonApplicabile, which Navigate sends to OnOpenWIN.
      Case absHomeGenerator.enHomeMacchina.NormeApplicate
        'Andiamo a stampare l'elenco delle norme applicate per la macchina
        Dim rowMac As cemfuDataSet.MacchinaRow = Me.DataSource.Macchina.FindByGUID(Me.GUIDMacchina)
        If rowMac IsNot Nothing Then
          'Prepariamo il link di aggiunta delle norme
          Dim sLinkAggiungi As String = String.Format(String.Concat("<a href=""{0}"">", BaseApp.GetString("Seleziona norme..."), "</a>"), Me.CreateURL("frmtoolnorme", Me.GUIDMacchina, absHomeGenerator.enTipoFinestraLink.NonApplicabile))
          ' The heading is formatted with the machine's CI; the same selection link is repeated
          ' inside the empty-list message below.
          sb.AppendFormat(String.Concat("<h2>", BaseApp.GetString("Norme applicate per la macchina {0}"), "</h2>"), rowMac.CI)
          sb.Append(String.Concat("<p>", sLinkAggiungi, "</p>"))
          'Inseriamo l'elenco delle
          Dim aryNorme() As relMacchinaNormaRow = rowMac.GetrelMacchinaNormaRows
          If aryNorme IsNot Nothing AndAlso aryNorme.Length > 0 Then
            sb.Append("<table class=""view""><tbody>")
            For Each rowNorma As relMacchinaNormaRow In aryNorme
              ' Links whose Norma row is not loaded in DataSource are skipped.
              Dim rowN As NormaRow = rowNorma.NormaRow
              If rowN IsNot Nothing Then
                sb.Append("<tr>")
                sb.AppendFormat("<td style=""width: 30%;"">{0}</td>", If(rowN.IsCINull, String.Empty, rowN.CI))
                sb.AppendFormat("<td style=""width: 20%;"">{0}</td>", If(rowN.IsAreaNull, String.Empty, rowN.Area))
                sb.AppendFormat("<td style=""width: 50%;"">{0}</td>", If(rowN.IsDSNull, String.Empty, rowN.DS))
                sb.AppendFormat("<td style=""width: 32px;""><a href=""{0}"">{1}</a></td>", Me.CreateURL("Norma", rowN.GUID, absHomeGenerator.enTipoFinestraLink.Documento), "Apri")
                sb.Append("</tr>")
              End If
            Next
            sb.Append("</tbody></table>")
          Else
            sb.AppendFormat(String.Concat("<p>", BaseApp.GetString("Nessuna norma selezionata. Fai click su '{0}' per aggiungere nuove norme."), "</p>"), sLinkAggiungi)
          End If
        Else
          sb.Append(String.Concat("<h2>", BaseApp.GetString("Macchina non trovata"), "</h2>"))
        End If
      ' Fills the machine's technical file and renders it as nested lists from the nested-set
      ' bounds NodoSX and NodoDX. A stack holds the open ancestors; a node whose NodoDX is not
      ' smaller than the top's is a sibling or belongs higher up, so the top is popped until the
      ' node fits as a child.
      Case absHomeGenerator.enHomeMacchina.FascicoloTecnico
        'Andiamo a compilare il fascicolo tecnico associato alla macchina
        sb.Append(String.Concat("<h2>", BaseApp.GetString("Indice del fascicolo tecnico"), "</h2>"))
        sb.AppendFormat(String.Concat("<p><a href=""{0}"">", BaseApp.GetString("Modifica"), "</a></p>"), Me.CreateURL("FascicoloTecnico", Me.GUIDMacchina, absHomeGenerator.enTipoFinestraLink.Documento))
        'Andiamo a caricare il fascicolo tecnico da eplicitare per la macchina
        Dim doSchemaFT As IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("FascicoloTecnico")
        Using cmdExec As New DataObjectCommand("SyncFascicolo", Me.GUIDMacchina, New String() {"FascicoloTecnico", "Macchina", _
                                                                                               "docFTEsterno", _
                                                                                               "fraBLOB", _
                                                                                               "Statistiche", _
                                                                                               "ReportHeaderViewer"})
          doSchemaFT.Fill(Me.DataSource, cmdExec)
        End Using
        'Recuperiamo il fascicolo tecnico estratto dal datasource
        Dim sFilter As String = String.Format(" GUIDP_Macchina = '{0}' ", Me.GUIDMacchina)
        ' Sorting this machine's rows by NodoSX yields parents before their children, in document
        ' order.
        Dim asdFT() As cemfuDataSet.FascicoloTecnicoRow = DirectCast(Me.DataSource.FascicoloTecnico.Select(sFilter, " NodoSX "), cemfuDataSet.FascicoloTecnicoRow())
        If asdFT IsNot Nothing AndAlso asdFT.Length > 0 Then
          Dim bloop As Boolean = False
          Dim stkUl As New Stack(Of cemfuDataSet.FascicoloTecnicoRow)
          sb.AppendLine("<ul> ")
          For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In asdFT
            Dim stato As String = If(rowFT.IsStatoNull, String.Empty, rowFT.Stato)
            Dim nododx As Integer = If(rowFT.IsNodoDXNull, 0, rowFT.NodoDX)
            Dim nodosx As Integer = If(rowFT.IsNodoSXNull, 0, rowFT.NodoSX)
            'Determiniamo se StampareTitolo() oppure SottoTitoli()
            Dim KeyData As String = If(rowFT.IsCINull, String.Empty, rowFT.CI.Trim)
            ' The list text is the CI, then CI followed by the title, then the description in
            ' italics on a new line. Rows without any text are skipped and never enter the stack.
            If Not rowFT.IsTitoloNull AndAlso Not String.IsNullOrEmpty(rowFT.Titolo.Trim) Then
              KeyData = If(String.IsNullOrEmpty(KeyData), rowFT.Titolo, KeyData & " - " & rowFT.Titolo)
            End If
            If Not rowFT.IsDSNull AndAlso Not String.IsNullOrEmpty(rowFT.DS.Trim) Then
              KeyData = KeyData & "<br><i>" & rowFT.DS & "</i>"
            End If
            If Not String.IsNullOrEmpty(KeyData) Then
              bloop = False
              Do
                ' Worked example: root (1,6), child A (2,3), child B (4,5). The root is pushed and
                ' opens a sub-list. A has 3 < 6, so it is pushed as a child. B has 5 >= 3, so A is
                ' popped, with no sub-list to close; then 5 < 6 pushes B under the root.
                If stkUl.Count = 0 Then
                  'Se lo stack è vuoto, impila e stampa sempre quello che c'è
                  stkUl.Push(rowFT)
                  ' HID rows stay on the stack to keep the nesting right, but they print nothing
                  ' and open no sub-list.
                  If stato <> "HID" Then
                    sb.AppendFormat(" <li>{0}</li> ", KeyData)
                    If nododx - nodosx > 1 Then
                      sb.AppendLine(" <ul> ")
                    End If
                  End If
                  bloop = True
                Else
                  Dim rowUp As cemfuDataSet.FascicoloTecnicoRow = stkUl.Peek
                  Dim statoUp As String = If(rowUp.IsStatoNull, String.Empty, rowUp.Stato)
                  Dim nododxup As Integer = If(rowUp.IsNodoDXNull, 0, rowUp.NodoDX)
                  Dim nodosxup As Integer = If(rowUp.IsNodoSXNull, 0, rowUp.NodoSX)
                  If nododx >= nododxup Then
                    'Il nodo prossimo risulta un fratello o un padre
                    'Eliminiamo il nodo predente
                    stkUl.Pop()
                    ' A popped parent closes its sub-list only if it opened one, meaning it was
                    ' not HID and had children.
                    If statoUp <> "HID" AndAlso nododxup - nodosxup > 1 Then
                      sb.AppendLine(" </ul> ")
                    End If
                  Else
                    'Siamo nel caso figlio, aggiungiamo il sottomenu
                    If statoUp = "HID" Then
                      'Dobbiamo trattarlo come padre invece di figlio
                      rowFT.Stato = "HID"
                    End If
                    ' A child of an HID parent gets HID written into its DataRow, so hiding passes
                    ' on to all its descendants; this changes the row held in DataSource.
                    stkUl.Push(rowFT)
                    If statoUp <> "HID" And stato <> "HID" Then
                      sb.AppendFormat(" <li>{0}</li> ", KeyData)
                      If nododx - nodosx > 1 Then
                        sb.AppendLine(" <ul> ")
                      End If
                    End If
                    bloop = True
                  End If
                End If
              Loop While (Not bloop)
            End If
          Next
          sb.AppendLine("</ul>")
        Else
          sb.Append(BaseApp.GetString("Non è stato possibile generare l'indice del fascicolo tecnico."))
        End If
        sb.AppendLine("<p></p>")
      ' The documentation, maintenance and progress pages show fixed text only.
      Case absHomeGenerator.enHomeMacchina.Documentazione
        sb.Append("<h2>Elenco documentazione installata</h2>")
        sb.Append("Nessuna documentazione installata.")
      Case absHomeGenerator.enHomeMacchina.Manutenzione
        sb.Append("<h2>Operazioni di manutenzione</h2>")
        sb.Append("Nessuna operazione di manutenzione programmata.")
      Case absHomeGenerator.enHomeMacchina.StatoAvanzamento
        sb.Append("<h2>Stato avanzamento della macchina</h2>")
        sb.Append("Lo stato di avanzamento non è al momento disponibile.")
      Case absHomeGenerator.enHomeMacchina.LinkEsterni
        ' The machine's links page reuses the general links page with the same parameters.
        Me.priGeneraHTMLPagina(sb, enHomeMenu.LinkEsterni, sPara)
      Case Else
        sb.Append("<h2>Pagina in costruzione</h2>")
        sb.Append("<p>Pagina in costruzione.</p>")
        sb.Append("<img src=""img/underc.gif"" width=""339"" height=""330"" alt=""In costruzione"" />")
    End Select

    Return True
  End Function

  ''' <summary>
  ''' Describes the certification procedure from flAllegatoIV and flNormeA, with null counting as
  ''' False. With no directive or the older directive it prints plain lines; with any other
  ''' directive it prints an ordered list of annex procedures. Any exception yields an empty string.
  ''' </summary>
  Private Function priGeneraProcedura(ByVal rowMac As MacchinaRow) As String
    Dim boTrue As Boolean = True
    Dim sbProcedura As StringBuilder = Nothing
    Try
      Dim boAllegato As Boolean = (Not rowMac.IsflAllegatoIVNull AndAlso rowMac.flAllegatoIV)
      Dim boOrganismo As Boolean = (Not rowMac.IsflNormeANull AndAlso rowMac.flNormeA)
      'Recupero del GUID Direttiva per controllare che si tratta di Direttiva è
      Dim gGUIDDirettiva As Guid = If(rowMac.IsGUIDDirettivaNull, Guid.Empty, rowMac.GUIDDirettiva)
      ' Older or no directive: Allegato IV with flNormeA prints the Organismo notificato line, and
      ' without it the Allegato VI exam line. Outside Allegato IV both cases print
      ' Autocertificazione.
      If gGUIDDirettiva = Guid.Empty Or gGUIDDirettiva = BaseApp.Current.GlobalGUID("98/37/CE") Then
        If boAllegato Then
          If boAllegato = boTrue Then
            sbProcedura = New StringBuilder(BaseApp.GetString("La macchina rientra in Allegato IV"))
            sbProcedura.AppendLine("<br>")
            If boOrganismo Then
              If boOrganismo = boTrue Then
                sbProcedura.AppendLine(BaseApp.GetString("Organismo notificato"))
              End If
            Else
              sbProcedura.AppendLine(BaseApp.GetString("Esame per la certificazione Allegato VI"))
            End If
          End If
        Else
          sbProcedura = New StringBuilder(BaseApp.GetString("La macchina non rientra in Allegato IV"))
          sbProcedura.AppendLine("<br>")
          If boOrganismo Then
            If boOrganismo = boTrue Then
              sbProcedura.AppendLine(BaseApp.GetString("Autocertificazione"))
            End If
          Else
            sbProcedura.AppendLine(BaseApp.GetString("Autocertificazione"))
          End If
        End If
      Else
        'Modifichiamo di poco gas nella riga e scriviamo l'ol
        Dim sLI As String = "<li>{0}</li>"
        ' Other directives: inside Allegato IV with flNormeA the list has annexes VIII, IX and X,
        ' and without it IX and X. Outside Allegato IV the list has only VIII in both cases.
        If boAllegato Then
          If boAllegato = boTrue Then
            sbProcedura = New StringBuilder(BaseApp.GetString("La macchina rientra in Allegato IV"))
            sbProcedura.AppendLine("<ol>")
            If boOrganismo Then
              If boOrganismo = boTrue Then
                sbProcedura.AppendFormat(sLI, BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                sbProcedura.AppendLine()
                sbProcedura.AppendFormat(sLI, BaseApp.GetString("Esame per la certificazione CE del tipo di cui all'All. IX."))
                sbProcedura.AppendLine()
                sbProcedura.AppendFormat(sLI, BaseApp.GetString("Garanzia qualità totale di cui all'All. X."))
                sbProcedura.AppendLine()
              End If
            Else
              sbProcedura.AppendFormat(sLI, BaseApp.GetString("Esame per la certificazione CE del tipo di cui all'All. IX."))
              sbProcedura.AppendLine()
              sbProcedura.AppendFormat(sLI, BaseApp.GetString("Garanzia qualità totale di cui all'All. X."))
              sbProcedura.AppendLine()
            End If
            sbProcedura.AppendLine("</ol>")
          End If
        Else
          sbProcedura = New StringBuilder(BaseApp.GetString("La macchina non rientra in Allegato IV"))
          sbProcedura.AppendLine("<ol>")
          If boOrganismo Then
            If boOrganismo = boTrue Then
              sbProcedura.AppendFormat(sLI, BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
              sbProcedura.AppendLine()
            End If
          Else
            sbProcedura.AppendFormat(sLI, BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
            sbProcedura.AppendLine()
          End If
          sbProcedura.AppendLine("</ol>")
        End If
      End If
    Catch ex As Exception
      sbProcedura = Nothing
    End Try
    If sbProcedura IsNot Nothing Then
      Return sbProcedura.ToString
    Else
      Return String.Empty
    End If
  End Function

  ''' <summary>
  ''' Returns an ordered list of docFTVRSchedaARCampo titles reached through docFTVRSchedaAR,
  ''' docFTVRScheda and docFTVR up to the given FascicoloTecnico row. Only docFTVRScheda rows of
  ''' Tipo SC2 with Applicabile 1 are used, and only fields with Titolo and Ordine set, sorted by
  ''' Ordine. The query uses And, so every parent navigation runs; a missing parent row throws, and
  ''' the result is then an empty string.
  ''' </summary>
  Private Function priGeneraElencoCampiMetodo(ByVal rowSchemaFT As cemfuDataSet.FascicoloTecnicoRow) As String
    Dim sbCampi As StringBuilder = Nothing
    Try
      If rowSchemaFT IsNot Nothing Then
        Dim sLi As String = "<li>{0}</li>"
        'recuperare la query da scandagliare
        For Each rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow In From campo In Me.DataSource.docFTVRSchedaARCampo _
                                                                     Where Not campo.IsTitoloNull And Not campo.IsOrdineNull _
                                                                     And campo.docFTVRSchedaARRow.docFTVRSchedaRow.docFTVRRow.FascicoloTecnicoRow.GUID = rowSchemaFT.GUID _
                                                                     And campo.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo = "SC2" _
                                                                     And campo.docFTVRSchedaARRow.docFTVRSchedaRow.Applicabile = 1 _
                                                                     Select campo _
                                                                     Order By campo.Ordine
          ' The list is opened on the first field only, so no match gives an empty string; Finally
          ' closes it only when it was opened and no exception occurred.
          If sbCampi Is Nothing Then
            sbCampi = New StringBuilder("<ol>")
            sbCampi.AppendLine()
            sbCampi.AppendFormat(sLi, rowCampo.Titolo)
          Else
            sbCampi.AppendFormat(sLi, rowCampo.Titolo)
          End If
          sbCampi.AppendLine()
        Next
      End If
    Catch ex As Exception
      sbCampi = Nothing
    Finally
      If sbCampi IsNot Nothing Then
        sbCampi.AppendLine("</ol>")
      End If
    End Try
    If sbCampi IsNot Nothing Then
      Return sbCampi.ToString
    Else
      Return String.Empty
    End If
  End Function

  ''' <summary>
  ''' Rewrites every element under the pages node as a pager: the word Pagine followed by the page
  ''' numbers. The current page is plain text, and each other page is a link whose click sets
  ''' window.external.SearchPageIndex and cancels navigation. For example, three pages with index 1
  ''' give links 1 and 3 around a plain 2, ending with a period.
  ''' </summary>
  Private Sub priGeneraElencoPagineRicerche()
    Try
      'Selezioniamo elemento HTML con id == pages

      Dim lstPages As DHtmlParser.DHtmlNodeCollection = Me.FavouriteNodes("pages").Nodes
      For Each nodeAnyPage As DHtmlParser.Node.DHtmlNode In lstPages
        If TypeOf nodeAnyPage Is DHtmlParser.Node.DHtmlElement Then
          Dim nodePage As DHtmlParser.Node.DHtmlElement = DirectCast(nodeAnyPage, DHtmlParser.Node.DHtmlElement)
          'Cancelliamo i nodi interni
          nodePage.Nodes.Clear()
          'Creiamoci una pagina di paginazione standard
          Dim i As Integer = Me.ListSearchPages.Count
          ' With no stored pages the element is just emptied.
          If i > 0 Then
            Dim sb As New StringBuilder("<h5>Pagine: ")
            For j = 1 To i
              'Creiamo l'a href
              If j - 1 = Me.SearchPageIndex Then
                ' Page numbers shown are 1-based while SearchPageIndex is 0-based, hence j - 1 in
                ' the comparison and in the script assignment.
                sb.AppendFormat("{0}", j)
              Else
                sb.AppendFormat("<a href=""#inizio"" onclick=""window.external.SearchPageIndex = {0};return false;"">{1}</a>", j - 1, j)
              End If
              'Controlliamo se dover aggiungere la ,
              If j <> i Then
                sb.Append(", ")
              Else
                sb.Append(".</h5>")
              End If
            Next
            'Avviamo il parsing dell'html prodotto
            Dim colNodi As DHtmlParser.DHtmlNodeCollection = Me.parHTML.Parse(sb.ToString)
            'Popoliamo il nodo
            For Each objNode As DHtmlParser.Node.DHtmlNode In colNodi
              ' The pager markup is parsed with parHTML and its nodes are moved under the element;
              ' the pages node is then pushed to the browser once, after the loop.
              nodePage.Nodes.Add(objNode)
            Next
          End If
        End If
      Next
      Me.OnRefreshNode("pages")
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Registers generated nodes. At the top level each node is also appended to content. Every
  ''' element with an id is registered under the parent key dot id and recorded with its class in
  ''' dicRitorno, and recursion continues with that key; elements without an id pass their key down
  ''' unchanged. For example, a div with id main holding a div with id store yields
  ''' content.main.store.
  ''' </summary>
  Private Sub priRecursiveAddToFavourites(ByVal colNodi As DHtmlParser.DHtmlNodeCollection, ByVal sParentKey As String, ByRef dicRitorno As System.Collections.Generic.Dictionary(Of String, String))

    For Each DHtmlNode As DHtmlParser.Node.DHtmlNode In colNodi
      If String.IsNullOrEmpty(sParentKey) Then
        'Aggiungiamo gli elementi al nodo content
        Me.FavouriteNodes("content").Nodes.Add(DHtmlNode)
      End If
      If TypeOf DHtmlNode Is DHtmlParser.Node.DHtmlElement Then
        Dim domnElement As DHtmlParser.Node.DHtmlElement = DirectCast(DHtmlNode, DHtmlParser.Node.DHtmlElement)
        If domnElement.Attributes.HasAttribute("id") Then
          'Effettuiamo il nostro controllo ricorsivo
          Dim sID As String = domnElement.Attributes.Item("id").Value
          ' At the top level the parent key is content, so an id-bearing element nested inside
          ' unnamed wrappers still gets content.id.
          Dim sIDFigli As String = If(String.IsNullOrEmpty(sParentKey), "content", sParentKey) & "." & sID
          Me.FavouriteNodes(sIDFigli) = DirectCast(DHtmlNode, DHtmlParser.Node.DHtmlElement)

          'Aggiungiamo l'id all'elemento solamente se non è già presente
          If Not dicRitorno.ContainsKey(sIDFigli) Then
            'Andiamo a prendere la classe
            If domnElement.Attributes.HasAttribute("class") Then
              'Inseriamo la classe all'interno
              dicRitorno.Add(sIDFigli, domnElement.Attributes.Item("class").Value)
            Else
              ' Only the first element with a given key is recorded in dicRitorno, while
              ' FavouriteNodes keeps the last one assigned under that key.
              dicRitorno.Add(sIDFigli, String.Empty)
            End If
          End If

          'Procediamo ricorsivamente con i nostri figli
          Me.priRecursiveAddToFavourites(domnElement.Nodes, sIDFigli, dicRitorno)
        Else
          Me.priRecursiveAddToFavourites(domnElement.Nodes, If(String.IsNullOrEmpty(sParentKey), "content", sParentKey), dicRitorno)
        End If
      End If
    Next

  End Sub

  ''' <summary>
  ''' Writes the engine's indicator text into the first text node of each element child of status
  ''' and pushes status to the browser. It is attached only while the engine runs, and errors are
  ''' logged.
  ''' </summary>
  Private Sub cEngine_ChangingIndicate(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of String))
    'Prendiamoci il testo che c'è all'interno del srcElement.outerHTML e modifichiamolo in caso necessario
    'garantdo alla pagina immediatamente successiva il poter aggiornare i paramentri
    'Agganciamoci il nodo status e modifichiamolo a dovere
    Try
      Dim colNodes As DHtmlParser.DHtmlNodeCollection = Me.FavouriteNodes("status").Nodes
      For Each domn As DHtmlParser.Node.DHtmlNode In colNodes
        'Cast esplicito
        If TypeOf domn Is DHtmlParser.Node.DHtmlElement Then
          Dim domnElement As DHtmlParser.Node.DHtmlElement = DirectCast(domn, DHtmlParser.Node.DHtmlElement)
          ' Children whose first node is not a text node keep their current content.
          If domnElement.Nodes.Count > 0 AndAlso TypeOf (domnElement.Nodes.Item(0)) Is DHtmlText Then
            DirectCast(domnElement.Nodes.Item(0), DHtmlParser.Node.DHtmlText).Text = e.Value
          End If
        End If
      Next
      Me.OnRefreshNode("status")
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Turns each result row into a result block and adds it to the current result page, starting a
  ''' new page every RESULTS_PER_PAGE results through ResultsInPage. The link depends on the row's
  ''' Tabella: most open a management, home or document window, child rows build their link from
  ''' ChiaveParent, and a few link to the top anchor only.
  ''' </summary>
  Private Sub cEngine_AppendingResult(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of System.Data.DataRow))
    'Ogni volta che c è un risultato da aggiungere
    Dim dtrResult As DataRow = e.Value
    Try
      If dtrResult IsNot Nothing AndAlso Not e.Cancel Then
        'Andiamo a definirci un buon risultato
        Dim sInt As String = String.Empty
        ' The number printed before each result is the engine's ResultsTable row count at this
        ' moment, not a counter kept by this class.
        Dim iResultsInTable As Integer = Me.cEngine.ResultsTable.Rows.Count

        'Aggiungiamo il risultato e lo aggiungiamo al result
        Dim gGUIDResult As Guid = CType(dtrResult.Item("Chiave"), Guid)
        Dim sHref As String = String.Empty

        Dim sTable As String = dtrResult.Item("Tabella").ToString
        ' The table name is matched in lower case, but the original spelling is passed to
        ' CreateURL as the object name.
        Select Case sTable.ToLower
          Case "azienda", "progetto", "norma"
            sHref = Me.CreateURL(sTable, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Gestione)
          Case "macchina"
            sHref = Me.CreateURL("Macchina", gGUIDResult, absHomeGenerator.enTipoFinestraLink.Home)
          Case "fascicolotecnico"
            sHref = Me.CreateURL("FascicoloTecnico", gGUIDResult, absHomeGenerator.enTipoFinestraLink.Home)
          Case "docftmcdato"
            'Andiamo a definire il parent del dato
            Dim gGUIDParent As Guid = dtrResult.Item("ChiaveParent")
            sHref = Me.CreateURL("docFTMC", gGUIDParent, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Documento)
          Case "docftvrscheda"
            Dim gGUIDParent As Guid = dtrResult.Item("ChiaveParent")
            sHref = Me.CreateURL("FascicoloTecnico", gGUIDParent, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Home)
          Case "docftvrschedaar"
            Dim gGUIDParent As Guid = dtrResult.Item("ChiaveParent")
            ' For docftvrschedaar the parent GUID goes through proGetVRGUID; for fields it first
            ' goes through proGetVRSchedaGUID and then proGetVRGUID. Both cases build a
            ' FascicoloTecnico home link with the result row as the selection.
            Dim gGUIDVRGFT As Guid = proGetVRGUID(gGUIDParent)
            sHref = Me.CreateURL("FascicoloTecnico", gGUIDVRGFT, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Home)
          Case "docftvrschedaarcampo"
            Dim gGUIDParent As Guid = dtrResult.Item("ChiaveParent")
            Dim gGUIDVRScheda As Guid = proGetVRSchedaGUID(gGUIDParent)
            Dim gGUIDVRGFT As Guid = proGetVRGUID(gGUIDVRScheda)
            sHref = Me.CreateURL("FascicoloTecnico", gGUIDVRGFT, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Home)
          Case "requisito"
            Dim gGUIDParent As Guid = dtrResult.Item("ChiaveParent")
            sHref = Me.CreateURL("Norma", gGUIDParent, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Documento)
          Case "frablob", "docftesterno"
            sHref = "#inizio"
          Case "docftdc", "docftdf", "docftmc", "docftvr" 'Finestre documenti
            sHref = Me.CreateURL(sTable, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Documento)
          Case "docftdcdato"
            'Andiamo a definire il parent del dato
            Dim gGUIDParent As Guid = dtrResult.Item("ChiaveParent")
            sHref = Me.CreateURL("docFTDC", gGUIDParent, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Documento)
          ' norcartello and norpericolo open the document with the empty GUID, passing the result
          ' only as the selection.
          Case "norcartello", "norpericolo"
            'Aggiungiamo l'info solamente di apertura del documento
            sHref = Me.CreateURL(sTable, Guid.Empty, gGUIDResult, absHomeGenerator.enTipoFinestraLink.Documento)
          Case Else
            sHref = "#inizio"
        End Select

        'Carichiamo il risultato e lo scriviamo in html
        sInt = String.Format("<div id=""resultitem""><h3>{0}) {1}: {2}</h3><p><a href=""{3}"">Apri</a> - <a href=""#inizio"">Inizio</a></p>", iResultsInTable, dtrResult.Item("TabellaDS").ToString, dtrResult.Item("CI").ToString, sHref)
        ' Every block uses the same id resultitem and ends with the row's DS text.
        sInt += String.Format("{0}</div><p></p>", dtrResult.Item("DS").ToString)

        ' A counter of 0, either fresh or wrapped at 20, starts a new page string and rebuilds the
        ' pager; otherwise the block is appended to the last page.
        If Me.ResultsInPage = 0 Then
          'Operazioni per fare la creazione di una nuova pagina nella ricerca
          Me.ListSearchPages.Add(sInt)
          'Forziamo la rigenerazione dell'elenco delle pagine
          Me.priGeneraElencoPagineRicerche()
        Else
          'Aggiungiamo una nuova voce all'interno della lista
          Dim sPage As String = Me.ListSearchPages.Item(Me.ListSearchPages.Count - 1)
          sPage += sInt
          Me.ListSearchPages.Item(Me.ListSearchPages.Count - 1) = sPage
        End If
        Me.ResultsInPage += 1
        ' While only one page exists, setting SearchPageIndex to 0 re-renders results after every
        ' added result, so the first page fills live and later pages only lengthen the pager.
        If Me.ListSearchPages.Count = 1 Then
          Me.SearchPageIndex = 0
        End If
      End If
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Follows the engine's state. On Running it attaches the indicator and result handlers, removing
  ''' the indicator handler first so it is not attached twice. On Ended it detaches only the result
  ''' handler, and from Aborted upward both. It then turns the first top and bottom menu anchors
  ''' into ctrl links: stop with a stop hint while running, start otherwise.
  ''' </summary>
  Private Sub cEngine_RunningStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    'Modifichiamo la parte relativa all'output man mano che cerchiamo
    Try
      'Modifichiamo la navigazione html in maniera tale da gestire la cronologia con eplicito refresh
      If Me.cEngine.RunningState = enSearchEngineRunningState.Running Then
        RemoveHandler Me.cEngine.ChangingIndicate, AddressOf Me.cEngine_ChangingIndicate
        AddHandler Me.cEngine.ChangingIndicate, AddressOf Me.cEngine_ChangingIndicate
        AddHandler Me.cEngine.AppendingResult, AddressOf Me.cEngine_AppendingResult
      ElseIf Me.cEngine.RunningState = enSearchEngineRunningState.Ended Then
        RemoveHandler Me.cEngine.AppendingResult, AddressOf Me.cEngine_AppendingResult
      ElseIf Me.cEngine.RunningState >= enSearchEngineRunningState.Aborted Then
        RemoveHandler Me.cEngine.AppendingResult, AddressOf Me.cEngine_AppendingResult
        RemoveHandler Me.cEngine.ChangingIndicate, AddressOf Me.cEngine_ChangingIndicate
      End If

      'Lo stato impostante
      Dim sStatus As String = If(Me.cEngine.RunningState = enSearchEngineRunningState.Running, "stop", "start")
      Dim sDescription As String = If(Me.cEngine.RunningState = enSearchEngineRunningState.Running, _
                              Jallavik.Framework.App.BaseApp.GetString("Interrompe la ricerca"), _
                              Jallavik.Framework.App.BaseApp.GetString("Riavvia la ricerca"))
      Dim ndAncTopMenu As DHtmlParser.Node.DHtmlElement = Me.FavouriteNodes("class0top")
      ' Navigate maps both ctrl words back to OnAbortBackgroundThread; the link's visible text is
      ' set to the same word.
      ndAncTopMenu.Attributes.Item("href").Value = "http://ctrl.cem/" & sStatus
      ndAncTopMenu.Attributes.Item("title").Value = sDescription
      If ndAncTopMenu.Nodes.Count > 0 AndAlso TypeOf ndAncTopMenu.Nodes.Item(0) Is DHtmlParser.Node.DHtmlText Then
        DirectCast(ndAncTopMenu.Nodes.Item(0), DHtmlParser.Node.DHtmlText).Text = sStatus
      End If
      Dim ndAncBottomMenu As DHtmlParser.Node.DHtmlElement = Me.FavouriteNodes("class0bottom")
      ndAncBottomMenu.Attributes.Item("href").Value = "http://ctrl.cem/" & sStatus
      ndAncBottomMenu.Attributes.Item("title").Value = sDescription
      If ndAncBottomMenu.Nodes.Count > 0 AndAlso TypeOf ndAncBottomMenu.Nodes.Item(0) Is DHtmlParser.Node.DHtmlText Then
        DirectCast(ndAncBottomMenu.Nodes.Item(0), DHtmlParser.Node.DHtmlText).Text = sStatus
      End If
      Me.OnRefreshNode("mainmenu")
      Me.OnRefreshNode("bottommenu")

    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append(ex)
    End Try
  End Sub

#End Region

#Region "Private Members"

  ''' <summary>
  ''' Set only by the search Init. priInitNodi uses whether it is Nothing to choose between menu
  ''' links and the #inizio anchor for sidebar items.
  ''' </summary>
  Private cEngine As absSearchEngine
  ''' <summary>
  ''' Parser bound to the document and reused to parse the pager markup.
  ''' </summary>
  Private WithEvents parHTML As DHtmlParser.DHtmlGeneralParser
  ''' <summary>
  ''' Template document. Each render swaps new nodes under content, and the whole document is then
  ''' saved to TempFile.
  ''' </summary>
  Private htmPagina As DHtmlParser.DHtmlDocument
  ''' <summary>
  ''' Object link pattern, expanded in CreateURL and parsed in Navigate.
  ''' </summary>
  Private upObjectURI As UriPattern
  ''' <summary>
  ''' News download thread. It is set once started and cleared only after a failed download.
  ''' </summary>
  Private thrBackgroundNews As Thread
  ''' <summary>
  ''' Cached News HTML. It is empty until the first download finishes, and empty again after a
  ''' failure.
  ''' </summary>
  Private sLoadedNews As String
  ''' <summary>
  ''' Set once the store section has been produced; priGeneraHTMLStore leaves out the autorefresh
  ''' class when it is set.
  ''' </summary>
  Private boLoadedStore As Boolean
  ''' <summary>
  ''' Last store HTML produced: either the notice text or a generated section.
  ''' </summary>
  Private sLoadedStore As String
  ''' <summary>
  ''' Results per search page, also used as the middle limit in the machine list links.
  ''' </summary>
  Private Const RESULTS_PER_PAGE As Integer = 20
  ''' <summary>
  ''' 0-based index of the shown search page.
  ''' </summary>
  Private iSearchPageIndex As Integer
  ''' <summary>
  ''' Last page passed to GoToPage; read by the news thread to decide whether to re-render.
  ''' </summary>
  Private iPaginaCorrente As Integer
  ''' <summary>
  ''' Pages of search results as HTML strings; created on first access by ListSearchPages.
  ''' </summary>
  Private lisSearchPages As IList(Of String)
  ''' <summary>
  ''' True after a successful Init; later Init calls then do nothing.
  ''' </summary>
  Private boInit As Boolean
  ''' <summary>
  ''' Backing field of Factory, created on first access.
  ''' </summary>
  Private cFactory As DataObjectFactory
  ''' <summary>
  ''' Results already on the last search page; read through ResultsInPage, which wraps it to 0 at
  ''' the page size.
  ''' </summary>
  Private iResultsInPage As Integer
  ''' <summary>
  ''' Loaders by element key, started by GoToPage for elements with class autorefresh.
  ''' </summary>
  Private dicBackgroundLoaderDelegate As Dictionary(Of String, [Delegate])

#End Region

End Class
