' Runs the start, stop and delete commands for searches, taken from the action parameter, through
' clSearchEngineManager. It then either moves to the results page or shows the outcome on the
' management page. A successful start sets lblError to the results.html URL for the new task, and
' the Finally block turns that into CurrentURL. Every other outcome attaches the content handler,
' so the page itself is rendered with an error banner or a success or failure alert. Generate
' later sets CurrentURL to manage.html with no parameters.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace Home.Search

    ''' <summary> Pagina "Home/Search/Manage.html"
    ''' </summary>
    <NAVPageAttribute("/home/search/manage.html", "Ricerca | Gestione ricerche", "it"),
    NAVPageAttribute("/home/search/manage.html", "Search | Manage searches", "en")>
    Partial Public Class pageSearchManage
        Inherits pageSearchEmpty

#Region " Propertys "

        Private boRemoveParameters As Boolean = False

#End Region

#Region " Constructors "

        Public Sub New()
            MyBase.New
            ' 
        End Sub

#End Region

#Region " Methods "

        ''' <summary> Inizializza 
        ''' </summary>
        Public Overrides Function Init() As Boolean
            ' DoNotStop carries the base result; when the base fails nothing below runs and False
            ' is returned.
            Dim DoNotStop As Boolean = MyBase.Init
            ' 
            If DoNotStop Then
                ' 
                Dim lblError As System.Uri = Nothing
                ' 
                Try
                    ' 
                    ' Se "action=start", "action=stop", "action=delete", verifica il parametro "name", ne ricava il nome, l'estensione ed effettua le opportune operazioni con il file
                    ' 
                    Dim RequestAction = Me.Parameter("action")
                    ' 
                    Select Case RequestAction
                        ' start asks the manager for a new task for the query parameter. A
                        ' non-empty task name means success and sets lblError to results.html
                        ' carrying name=<task>; for example, query "motori" with task "t1" gives
                        ' results.html?name=t1, titled with 'motori'. An empty name instead stores
                        ' the manager's banner for Nothing under the "error" key. An action
                        ' matching no case leaves lblError Nothing, so the page renders without
                        ' any command.
                        Case "start"
                            ' 
                            ' Avvio della ricerca
                            ' 
                            Dim RequestQuery As String = Me.Parameter("query")
                            ' 
                            Dim strTaskName As String = String.Empty
                            '
                            Using srchMgr As New clSearchEngineManager(Me.Parent)
                                ' 
                                strTaskName = srchMgr.StartSearchTask(RequestQuery)
                                ' 
                                If Not (String.IsNullOrEmpty(strTaskName)) Then
                                    ' 
                                    ' Ricerca avviata, modifica la pagina
                                    '  
                                    lblError = Me.Parent.CreateDomainURL("/home/search/results.html", BaseApp.GetStringFormat("Risultati della ricerca per '{0}'", {RequestQuery}), New clDictionaryResolver From {{"name", strTaskName}})
                                Else
                                    ' 
                                    ' Modifica la pagina con il messaggio di errore
                                    ' 
                                    Me("error") = srchMgr.GenerateSearchBannerContent(Nothing)
                                End If
                            End Using
                            '
                        Case "stop"
                            ' 
                            ' Blocco della ricerca
                            ' 
                            ' Verifica la presenza della ricerca
                            ' 
                            Dim RequestName As String = Me.Parameter("name")
                            ' 
                            Dim strAlertKey As String = String.Empty
                            ' The stop and delete cases differ only in the manager call and the
                            ' message texts, so a change to the alert layout has to be made in
                            ' both.
                            Dim strWrapContent As String = String.Empty
                            Dim divAlert As tagBsDivAlert = Nothing
                            Dim hdrAlert As New tagH(4)
                            Dim fntAwesome As tagF = Nothing
                            '
                            Using srchMgr As New clSearchEngineManager(Me.Parent)
                                'Si procede all'interruzione della ricerca
                                If srchMgr.StopSearchTask(RequestName) Then
                                    ' Both branches assign divAlert and fntAwesome, so the alert
                                    ' assembled after the Using block always has a container.
                                    divAlert = New tagBsDivAlert(enBsAlertOptions.alert_success)
                                    fntAwesome = New tagGnFAwesome(enSymbolsAwesome.fa_check_circle)
                                    strWrapContent = BaseApp.GetString("La ricerca è stata annullata dall'utente.")
                                Else
                                    divAlert = New tagBsDivAlert(enBsAlertOptions.alert_danger)
                                    fntAwesome = New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                                    strWrapContent = BaseApp.GetString("Impossibile interrompere la ricerca specificata.")
                                End If
                            End Using
                            ' 
                            If fntAwesome IsNot Nothing Then hdrAlert.Tags.Add(fntAwesome)
                            ' The leading space separates the message from the icon placed first
                            ' in the same h4.
                            hdrAlert.Tags.Append($" {strWrapContent}")
                            divAlert.Tags.Add(hdrAlert)
                            ' The finished alert is published as page content under strAlertKey.
                            ' lblError stays Nothing on this path, so Finally attaches the content
                            ' handler rather than redirecting.
                            Me(strAlertKey) = divAlert
                            ' 
                            ' Imposta la rimozione dei parametri della pagina
                            ' 
                            Me.boRemoveParameters = True
                        ' delete mirrors stop but calls DeleteSearchTask; its name parameter is
                        ' the one the confirmation dialog's script in pageSearchEmpty puts in the
                        ' URL.
                        Case "delete"
                            ' 
                            ' Eliminazione di una ricerca
                            ' 
                            ' Verifica la presenza della ricerca
                            ' 
                            Dim RequestName As String = Me.Parameter("name")
                            ' 
                            Dim strAlertKey As String = String.Empty
                            Dim strWrapContent As String = String.Empty
                            Dim divAlert As tagBsDivAlert = Nothing
                            Dim hdrAlert As New tagH(4)
                            Dim fntAwesome As tagF = Nothing
                            '
                            Using srchMgr As New clSearchEngineManager(Me.Parent)
                                'Si procede all'annullamento della ricerca
                                If srchMgr.DeleteSearchTask(RequestName) Then
                                    divAlert = New tagBsDivAlert(enBsAlertOptions.alert_success)
                                    fntAwesome = New tagGnFAwesome(enSymbolsAwesome.fa_check_circle)

                                    strWrapContent = BaseApp.GetString("La ricerca è stata eliminata dall'utente.")
                                Else
                                    divAlert = New tagBsDivAlert(enBsAlertOptions.alert_danger)
                                    fntAwesome = New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                                    strWrapContent = BaseApp.GetString("Impossibile rimuovere la ricerca specificata.")
                                End If
                            End Using
                            ' 
                            If fntAwesome IsNot Nothing Then hdrAlert.Tags.Add(fntAwesome)
                            hdrAlert.Tags.Append($" {strWrapContent}")
                            divAlert.Tags.Add(hdrAlert)
                            Me(strAlertKey) = divAlert
                            ' 
                            ' Imposta la rimozione dei parametri della pagina
                            ' 
                            Me.boRemoveParameters = True
                    End Select
                Catch ex As Exception
                    ' Returning False from Catch still runs Finally first. After an exception the
                    ' page therefore either redirects, if lblError was already set, or attaches
                    ' the content handler, and only then does False reach the caller.
                    Return False
                Finally
                    ' Only a successful start sets lblError. Assigning it to CurrentURL sends the
                    ' page to that task's results instead of rendering manage.html.
                    If (lblError IsNot Nothing) Then
                        ' 
                        ' Modifica la pagina verso l'ultima ricerca
                        ' 
                        Me.CurrentURL = lblError
                        '
                    Else
                        ' 
                        ' Rimuove i parametri e visualizza la pagina
                        ' 
                        AddHandler Me.GeneratingContent, AddressOf pageSearchManage_GeneratingContent
                    End If
                End Try
            End If
            '
            Return DoNotStop
        End Function

        ''' <summary>
        ''' The base Generate builds the HTML first. CurrentURL is then set to manage.html with only
        ''' a title and no parameter resolver, unlike the results URL built in Init, so it carries
        ''' no action or name.
        ''' </summary>
        Public Overrides Function Generate() As String
            Dim html As String = MyBase.Generate
            ' 
            Me.CurrentURL = Me.Parent.CreateDomainURL("/home/search/manage.html",
                                                      BaseApp.GetString("Gestione delle ricerche in corso o effettuate"))
            Return html
        End Function

#End Region

    End Class

End Namespace
