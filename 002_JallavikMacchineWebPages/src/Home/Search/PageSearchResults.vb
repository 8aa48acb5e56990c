' Shows the results of one search task. Init finds the engine whose Name equals the name parameter
' among the objects in the parent's "search.array" library entry and stores a banner for it. It
' also records the requested page number and filter. Engine, CurrentPage and Filter are the state
' left for the GeneratingContent handler attached in the constructor. The name parameter is the
' task name that pageSearchManage puts into the URL after a successful start.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core

Namespace Home.Search

    ''' <summary>
    ''' Pagina "Home/Search/Results.html"
    ''' </summary>
    <NAVPageAttribute("/home/search/results.html", "Ricerca | Risultati", "it"),
    NAVPageAttribute("/home/search/results.html", "Search | Results", "en")>
    Partial Public Class pageSearchResults
        Inherits pageSearchEmpty
        '
#Region " Propertys "

        ''' <summary>
        ''' Stays Nothing when no stored engine matches the name parameter.
        ''' </summary>
        Private cEngine As absSearchEngine = Nothing
        Public Overridable Property Engine As absSearchEngine
            Get
                Return cEngine
            End Get
            Protected Set(value As absSearchEngine)
                cEngine = value
            End Set
        End Property

        ''' <summary>
        ''' Zero unless the page parameter is numeric.
        ''' </summary>
        Private iCurrentPage As Integer = 0
        Public Overridable Property CurrentPage As Integer
            Get
                Return iCurrentPage
            End Get
            Protected Set(value As Integer)
                iCurrentPage = value
            End Set
        End Property

        Private sFilter As String
        Public Overridable Property Filter As String
            Get
                Return sFilter
            End Get
            Set(value As String)
                sFilter = value
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' The content handler is attached at construction, so it is registered even when Init
        ''' later returns False.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' 
            AddHandler Me.GeneratingContent, AddressOf pageSearchResults_GeneratingContent
        End Sub

#End Region

#Region " Methods "

        ''' <summary> Inizializza 
        ''' </summary>
        Public Overrides Function Init() As Boolean
            If MyBase.Init Then

                Dim engineName = Me.Parameter("name")
                'richiamo manager e recupero la lista delle ricerche e le confronta con il nome recuperato dalla query string
                Dim objSearchArray As Object = Me.Parent.Library("search.array")

                ' Only an ArrayList is searched, and elements that are not absSearchEngine are
                ' skipped. The first engine with a matching Name wins: with engines named "a",
                ' "t1", "t1", the first "t1" is taken.
                If (objSearchArray IsNot Nothing) AndAlso (TypeOf objSearchArray Is ArrayList) Then
                    Dim arrSearchArray = DirectCast(objSearchArray, ArrayList)
                    For Each objActiveSearch In arrSearchArray
                        If (TypeOf objActiveSearch Is absSearchEngine) Then

                            'Se nome di ricerca corrente e nome della ricerca selezionata dall'utente coincidono
                            If DirectCast(objActiveSearch, absSearchEngine).Name = engineName Then
                                Me.Engine = DirectCast(objActiveSearch, absSearchEngine)
                                Exit For
                            End If
                        End If

                    Next

                End If

                Using srchMgr As New clSearchEngineManager(Me.Parent)
                    ' The banner is requested even when Engine is Nothing, the same call
                    ' pageSearchManage makes after a failed start; a Nothing result stores
                    ' nothing.
                    Dim objSearchBanner = srchMgr.GenerateSearchBannerContent(Me.Engine)
                    If objSearchBanner IsNot Nothing Then
                        ' Key example: name "t1" gives "search.array.t1.banner".
                        Me($"search.array.{engineName}.banner") = objSearchBanner
                    End If
                End Using
                'gestione dati pagina corrente 
                Dim strPageIndex As String = Me.Parameter("page")
                ' A non-numeric or missing page leaves CurrentPage at 0; a numeric string such as
                ' "3" is converted implicitly to 3.
                If IsNumeric(strPageIndex) Then
                    Me.CurrentPage = strPageIndex
                End If
                Me.Filter = Me.Parameter("filter")
                '
                Return True
            Else
                Return False
            End If
        End Function

#End Region

    End Class

End Namespace
