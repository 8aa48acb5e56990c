' Builds the home dashboard page: Init prepares an optional version banner, the favourite form
' lists and per-type document counts read from the Doc table, and the content handler later
' renders those counts as tile rows grouped by document state. Init must run before content
' generation, because the GeneratingContent handler reads the cDocumentCounts array that
' proInitTiles fills. Navigating handlers are kept in the base class Events list, which
' OnNavigating checks before raising. The update banner's OK button carries a delegate URL that
' calls back into revision_Save, which stores the revision and reloads the page.
Imports System.Data.Common
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.ADR.Web.Core.Bootstrap.Base
Imports Jallavik.ADR.Web.Core.Bootstrap.Components
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.ADR.Web.Pages.AdminLTE.Base
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Enums
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Events

Namespace Home
<NAVPage("/home/dashboard.html", "Home | Dashboard", "it")>
<NAVPage("/home/dashboard.html", "Home | Dashboard", "en")>
Partial Public Class pageHomeDashboard : Inherits pageHomeEmpty
    Implements INavigationEvents

    'config keys
    Protected Const CFG_DASHBOARD_PREFIX As String = "navajo.fws.config.home.dashboard."

    ''' <summary>
    ''' This one key is used twice: as the per-user configuration entry and as the application
    ''' string looked up when the user has no value.
    ''' </summary>
    Protected Const CFG_DASHBOARD_TILES As String = CFG_DASHBOARD_PREFIX & "tiles"

    ''' <summary>
    ''' Locale lookup table that gives each document type its display name; it stays Nothing when
    ''' the locale dataset has no TipoDoc table, and tiles then keep their default description.
    ''' </summary>
    Private tableTipoDoc As DataTable

    ''' <summary>
    ''' Filled in the Finally block of proInitTiles; element 0 is read as the all-documents total,
    ''' the "ALL" entry that was added to the dictionary first.
    ''' </summary>
    Private cDocumentCounts As clDocumentCount()

    ''' <summary>
    ''' Holds the form descriptions that the filter in proInitFavourites collects; it stays Nothing
    ''' when none are collected.
    ''' </summary>
    Private arrFavouritesAdd As CALVIVANWindowDescription()

    ''' <summary>
    ''' Fixed archive shortcuts: three entries when the Manager feature is enabled, one otherwise.
    ''' </summary>
    Private arrFavouritesMan As CALVIVANWindowDescription()

    ''' <summary>
    ''' Cache for DashboardTiles; an empty value means the getter has to look the setting up again.
    ''' </summary>
    Private sDashboardTiles As String = String.Empty

    ''' <summary>
    ''' Returns True only when at least one handler is registered and none of them set Cancel; with
    ''' no handlers it returns False.
    ''' </summary>
    Protected Overridable Function OnNavigating(sender As INavajoPage, sSource As String) As Boolean Implements INavigationEvents.OnNavigating
        Dim bRet As Boolean = False
        If MyBase.Events("Navigating") IsNot Nothing Then
            ' Cancel starts False, so handlers must opt in to cancelling; they all share one args
            ' object, so the value left by the last handler decides.
            Dim cArgs As New NavigatingCancelEventArgs(sSource)
            cArgs.Cancel = False
            RaiseEvent Navigating(sender, cArgs)
            bRet = Not cArgs.Cancel
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' The delegate is stored in the base Events list under the key "Navigating", so OnNavigating
    ''' can test whether any handler exists without raising the event.
    ''' </summary>
    Public Custom Event Navigating As NavigatingEventHandler(Of NavigatingCancelEventArgs) Implements INavigationEvents.Navigating
        AddHandler(value As NavigatingEventHandler(Of NavigatingCancelEventArgs))
            Dim cHandler = DirectCast(MyBase.Events("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
            If cHandler Is Nothing Then
                MyBase.Events.AddHandler("Navigating", value)
            Else
                ' When a handler already exists, the new one is combined into a single multicast
                ' delegate stored under the same key.
                MyBase.Events("Navigating") = DirectCast([Delegate].Combine(cHandler, value), NavigatingEventHandler(Of NavigatingCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(value As NavigatingEventHandler(Of NavigatingCancelEventArgs))
            Dim cHandler = DirectCast(MyBase.Events("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
            If cHandler Is Nothing Then
                MyBase.Events.RemoveHandler("Navigating", value)
            Else
                ' Delegate.Remove returns Nothing once the last handler is gone, which clears the
                ' entry so OnNavigating again sees no handlers.
                MyBase.Events("Navigating") = DirectCast([Delegate].Remove(cHandler, value), NavigatingEventHandler(Of NavigatingCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As NavigatingCancelEventArgs)
            ' The delegate is read at raise time, so handlers added after the page was built are
            ' also invoked; nothing happens when none are registered.
            Dim cHandler = DirectCast(MyBase.Events("Navigating"), NavigatingEventHandler(Of NavigatingCancelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Lookup order is the cached value, then the current user's configuration, then the
    ''' application string for the same key.
    ''' </summary>
    Public Property DashboardTiles As String
        Get
            If String.IsNullOrEmpty(sDashboardTiles) Then
                sDashboardTiles = clUtente.CurrentUser.Configurazione(CFG_DASHBOARD_TILES)
                If String.IsNullOrEmpty(sDashboardTiles) Then
                    sDashboardTiles = BaseApp.GetString(CFG_DASHBOARD_TILES)
                    ' The application lookup can hand back the key itself, and that echo is
                    ' treated as no setting at all.
                    If sDashboardTiles = CFG_DASHBOARD_TILES Then
                        sDashboardTiles = String.Empty
                    End If
                End If
            End If
            Return sDashboardTiles
        End Get
        Set(value As String)
            ' The user configuration is written only when the value changes; setting an empty
            ' string makes the next read fall back to the lookup chain again.
            If sDashboardTiles <> value Then
                sDashboardTiles = value
                clUtente.CurrentUser.Configurazione(CFG_DASHBOARD_TILES) = sDashboardTiles
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns False if the base Init fails; otherwise the result is that of proInitTiles, so an
    ''' empty tiles setting makes Init return False, while the result of proInitFavourites is
    ''' ignored.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        If MyBase.Init Then
            'spam banner
            Dim divSpam As tagBsDivAlert = proInitSpamBanner()
            Dim divAlertPrivacy As tagBsDivAlert = Nothing
            If divSpam IsNot Nothing Then
                Me("spam") = divSpam
            End If
            If divAlertPrivacy IsNot Nothing Then
                Me("privacy") = divAlertPrivacy
            End If
            ' Loaded before proInitTiles runs, because the tile descriptions are looked up in this
            ' table.
            If BaseApp.Current.LocaleDataSet.Tables.Contains("TipoDoc") Then
                tableTipoDoc = BaseApp.Current.LocaleDataSet.Tables("TipoDoc")
            End If

            proInitFavourites()
            Return proInitTiles(DashboardTiles)
        End If
        Return False
    End Function

    ''' <summary>
    ''' The content header is always the fixed text "Dashboard", whatever the locale.
    ''' </summary>
    Private Sub pageHomeDashboard_GeneratingContentHeader(sender As INavajoTag, e As AdGeneratingContentHeaderCancelEventArgs(Of tagDiv)) Handles Me.GeneratingContentHeader
        e.Header = "Dashboard"
    End Sub

    ''' <summary>
    ''' Builds a content section with a fluid container, disposing both through Using blocks; with
    ''' no counts the container stays empty.
    ''' </summary>
    Private Sub pageHomeDashboard_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv)) Handles Me.GeneratingContent
        Dim tagDiv As tagDiv = e.Value
        If Not e.Cancel AndAlso tagDiv IsNot Nothing Then
            Using cSection As New tagSection(tagDiv, "content")
                Using cContainer As New tagBsDivContainer(enBsDivContainerClass.container_fluid, cSection)
                    If cDocumentCounts IsNot Nothing AndAlso cDocumentCounts.Count > 0 Then
                        Dim cDocumentTot = cDocumentCounts(0)
                        ' A zero overall total renders only the no-tiles placeholder and leaves
                        ' the handler early, so favourites are skipped too.
                        If cDocumentTot.StatoTOT = 0 Then
                            proAppendNoTiles(cContainer)
                            Exit Sub
                        End If

                        proAppendFavourites(cContainer)

                        proAppendTiles(cDocumentTot, cContainer)
                    End If
                End Using
            End Using
        End If
    End Sub

    Private Sub pageHomeDashboard_GeneratingModalPrivacy(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Framework.UI.Navajo.Base.tagDiv))
        Dim tagModalDiv As tagDiv = e.Value

        If Not e.Cancel Then
        End If
    End Sub


    ''' <summary>
    ''' Called through the delegate URL built in proInitSpamBanner; storing the revision makes
    ''' ADRInternal equal ADRInternalSaved, so after the reload the info banner is no longer built.
    ''' Without the parameter the navigation is cancelled.
    ''' </summary>
    Private Sub revision_Save(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
        If e.Parameters.ContainsKey("ADRInternal") Then
            BaseApp(Of App.ADRApp).Current.ADRInternalSaved = e.Parameters("ADRInternal")
            Parent.ReloadCurrentPage()
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the page only when the main window is an mdiMain and its AddNewItem call returns
    ''' True.
    ''' </summary>
    Private Sub items_Add(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
        If clThreadSafeCalls.MainForm IsNot Nothing AndAlso TypeOf (clThreadSafeCalls.MainForm) Is App.mdiMain AndAlso DirectCast(clThreadSafeCalls.MainForm, App.mdiMain).AddNewItem() Then
            Parent.ReloadCurrentPage()
        End If
    End Sub

    ''' <summary>
    ''' The version year is the second space-separated word of the caption; for example, caption
    ''' "ADR 2023" in 2025 gives a difference of 2 and the warning, while "ADR 2024" gives 1 and
    ''' moves on to the revision check.
    ''' </summary>
    Protected Function proInitSpamBanner() As tagBsDivAlert
        Dim tagAlert As tagBsDivAlert = Nothing
        Try


            Dim sCaption = BaseApp(Of App.ADRApp).Current.ADRCaption
            Dim arrVer = sCaption.Split(" "c)

            Dim iCurrYear = Now.Year
            ' A caption with fewer than two words or a non-numeric second word counts as the
            ' current year, so the difference is 0 and no warning is built.
            Dim iVersionYear As Integer = If(arrVer.Length >= 2 AndAlso IsNumeric(arrVer(1)), CInt(arrVer(1)), iCurrYear)
            Dim iDiff = iCurrYear - iVersionYear
            'massimo una versione indietro
            If iDiff >= 2 Then
                ' Warning banner: a title, an explanatory paragraph and a button that navigates to
                ' an external page.
                tagAlert = New tagBsDivAlert(enBsAlertOptions.alert_warning)
                Dim tagIcon As New tagAdFAwesome(enSymbolsAwesome.fa_exclamation_triangle)
                Dim tagTitle As New tagH(4)
                Dim tagText As New tagP
                Dim tagLinkIcon As New tagAdFAwesome(enSymbolsAwesome.fa_external_link_alt)
                Dim tagLink As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_primary, enBsButtonSizes.Normal, New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo("https://www.regulation-updates.example")))
                tagTitle.Tags.Add(tagIcon)
                tagTitle.Tags.Append(" " & BaseApp.GetStringFormat("La normativa {0} non è recente", sCaption))
                tagText.Tags.Append(BaseApp.GetStringFormat("{0} sta utilizzando la normativa {1} rilasciata già da parecchio tempo e che potrebbe non essere più valida.", BaseApp.Current.PublicName, sCaption))
                tagText.Tags.AppendLine()
                tagText.Tags.Append(BaseApp.GetString("Verifica di avere sempre l'ultima versione disponibile per evitare errori normativi nella stesura dei documenti."))
                tagText.Tags.AppendRow()
                tagLink.Tags.Add(tagLinkIcon)
                tagLink.Tags.Append(" " & BaseApp.GetString("Verifica ora"))
                tagAlert.Tags.AddRange(New Object() {tagTitle, tagText, tagLink}, False)
            Else
                ' The info banner appears only when the running revision differs from the one
                ' saved by revision_Save.
                Dim sVersion = BaseApp(Of App.ADRApp).Current.ADRInternal
                Dim sVersionSaved = BaseApp(Of App.ADRApp).Current.ADRInternalSaved
                If sVersion <> sVersionSaved Then

                    tagAlert = New tagBsDivAlert(enBsAlertOptions.alert_info)
                    Dim tagIcon As New tagAdFAwesome(enSymbolsAwesome.fa_check)
                    Dim tagTitle As New tagH(4)
                    Dim tagText As New tagP
                    ' The OK button's URL carries the current revision under "ADRInternal", the
                    ' key that revision_Save reads back.
                    Dim sOnClick As String = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of Object)(AddressOf revision_Save, BaseApp.GetString("Conferma aggiornamento"), New clDictionaryResolver From {{"ADRInternal", sVersion}}))
                    Dim tagOkIcon As New tagAdFAwesome(enSymbolsAwesome.fa_check_circle)
                    Dim tagOk As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_primary, enBsButtonSizes.Normal, New clNavajoTagAttribute("onclick", sOnClick))
                    tagTitle.Tags.Add(tagIcon)
                    tagTitle.Tags.Append(" " & BaseApp.GetStringFormat("Software aggiornato ad {0}", sCaption))
                    tagText.Tags.Append(BaseApp.GetStringFormat("{0} è stato aggiornato correttamente alla revisione {1} di {2}.", BaseApp.Current.PublicName, sVersion, sCaption))
                    tagText.Tags.AppendLine()
                    tagText.Tags.Append(BaseApp.GetString("Assicurati di avere sempre l'ultima versione disponibile per evitare errori normativi nella stesura dei documenti."))
                    tagText.Tags.AppendRow()
                    tagOk.Tags.Add(tagOkIcon)
                    tagOk.Tags.Append(" OK")
                    tagAlert.Tags.AddRange(New Object() {tagTitle, tagText, tagOk}, False)
                End If
            End If

        Catch ex As Exception
            ' Any failure yields no banner and is only logged, so Init carries on without one.
            tagAlert = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return tagAlert
    End Function

    ''' <summary>
    ''' Inizializzazione banner padding privacy
    ''' </summary>
    Protected Overridable Function proInitPrivacyBanner(sConfig As String) As tagBsDivAlert
        Dim tagAlert As tagBsDivAlert = Nothing

        Try

        Finally
            ' The modal handler is attached only when an alert object exists, which ties the
            ' privacy modal to the banner.
            If tagAlert IsNot Nothing Then
                AddHandler GeneratingModals, AddressOf pageHomeDashboard_GeneratingModalPrivacy
            End If

        End Try
        Return tagAlert
    End Function

    ''' <summary>
    ''' Inizializzazione favourites
    ''' </summary>
    Protected Overridable Function proInitFavourites() As Boolean
        ' Scans all registered form descriptions; only those in the localized "In evidenza"
        ' category can be collected. With the Manager feature every such form is collected;
        ' without it only the five entities listed below are.
        Dim bRet As Boolean = False
        Dim lstFavouritesAdd As List(Of CALVIVANWindowDescription) = Nothing
        Try
            Dim bFullMana = BaseApp(Of App.ADRApp).Current.EnabledFeatures.HasFlag(App.enAppAvailableFeatures.Manager)
            ' The category is compared as a localized string, so it must match the translated text
            ' that the form descriptions carry.
            Dim sInEvidenza = BaseApp.GetString("In evidenza")

            For Each cDesc In FormManager.FormManager.Current.FormDescription
                Dim bAdd = True
                If cDesc.Categories.Contains(sInEvidenza) Then
                    If Not bFullMana Then
                        Select Case cDesc.Entity
                            Case "Azienda.pro",
                                 "docScheda.Wizard.CALVIVAN.doc",
                                 "docScheda.Wizard.ONU.doc",
                                 "DocEsenzione.doc",
                                 "DocRicerca.doc"
                                ' A False bAdd here marks the description for collection into the
                                ' favourites list below.
                                bAdd = False
                            Case Else
                                bAdd = True
                        End Select
                    Else
                        bAdd = False
                    End If
                End If

                If Not bAdd Then
                    If lstFavouritesAdd Is Nothing Then
                        lstFavouritesAdd = New List(Of CALVIVANWindowDescription) From {cDesc}
                    Else
                        lstFavouritesAdd.Add(cDesc)
                    End If
                End If
            Next

            ' The archive shortcuts depend only on the Manager feature, not on the forms scanned
            ' above.
            If bFullMana Then
                arrFavouritesMan = {New CALVIVANWindowDescription("DocRelazione.RAA", "DocManager", BaseApp.GetString("Archivio Relazioni Annuali"), 77),
                                     New CALVIVANWindowDescription("docScheda.CALVIVAN", "DocManager", BaseApp.GetString("Archivio schede rifiuto"), 78),
                                     New CALVIVANWindowDescription("DocProcedura", "DocManager", BaseApp.GetString("Archivio Procedure ADR"), 29)}
            Else
                arrFavouritesMan = {New CALVIVANWindowDescription("docScheda.CALVIVAN", "DocManager", BaseApp.GetString("Archivio schede rifiuto"), 78)}
            End If

            bRet = True

        Catch ex As Exception
            bRet = False
            lstFavouritesAdd = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' The array is replaced only when something was collected; otherwise, including after
            ' an exception, it keeps its previous value.
            If lstFavouritesAdd IsNot Nothing AndAlso lstFavouritesAdd.Count > 0 Then
                arrFavouritesAdd = lstFavouritesAdd.ToArray
            End If
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Inizializzazione tiles
    ''' </summary>
    Protected Overridable Function proInitTiles(sConfig As String) As Boolean
        ' Counts are keyed by document type and seeded with the "ALL" aggregate; each query row
        ' adds its total both to its type and to the aggregate. For example, rows (FAT, TER, 3),
        ' (FAT, CRE, 2) and (DDT, TER, 1) give FAT TER 3 and CRE 2, DDT TER 1, and ALL TER 4 and
        ' CRE 2.
        Dim bRet As Boolean = False
        Dim cDocumentTot As New clDocumentCount("ALL") With {.TipoDS = BaseApp.GetString("Tutti i documenti")}
        Dim coll As New Dictionary(Of String, clDocumentCount) From {
            {"ALL", cDocumentTot}
        }
        Try
            'o tot o i singoli tipi
            If Not String.IsNullOrEmpty(sConfig) Then
                ' The connection string is taken from the connection manager under a caller name,
                ' and a fresh connection is then opened through the data tools factory.
                Dim sConnectionString = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("pageHomeDashboard.proInitTiles").ConnectionString
                If Not String.IsNullOrEmpty(sConnectionString) Then
                    ' The factory picks the provider classes matching the configured database
                    ' type, so the same SQL runs on whichever backend is set up.
                    With Framework.Data.DataToolsFactory.Current(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).DatabaseType)
                        Dim sSQL = "SELECT DISTINCT Tipo, Stato, Count(Tipo) AS Tot FROM Doc GROUP BY Tipo, Stato ORDER BY Stato, Tipo"
                        Using cDBConnection = .Activate(Of DbConnection)(sConnectionString)
                            cDBConnection.Open()
                            Using cDBCommand = .Activate(Of DbCommand)(sSQL, cDBConnection)
                                Using cDBDataReader = cDBCommand.ExecuteReader
                                    While cDBDataReader.Read()
                                        ' Rows with a null or empty type are skipped entirely.
                                        Dim sTIPO As String = BaseApp.NotNull(Of Object)(cDBDataReader("Tipo"), String.Empty)
                                        If Not String.IsNullOrEmpty(sTIPO) Then
                                            ' A null state defaults to "CRE", and any state not
                                            ' matched below also falls into the CRE bucket.
                                            Dim sSTATO As String = BaseApp.NotNull(Of Object)(cDBDataReader("Stato"), "CRE")
                                            Dim iTOT As Integer = BaseApp.NotNull(Of Object)(cDBDataReader("Tot"), 0)
                                            Dim cDC As clDocumentCount = Nothing
                                            If Not coll.TryGetValue(sTIPO, cDC) Then
                                                ' Rows.Find looks the type up by the table's primary
                                                ' key; with no table or no matching row, the tile
                                                ' keeps the description its constructor gives it.
                                                Dim dr As DataRow = If(tableTipoDoc Is Nothing, Nothing, tableTipoDoc.Rows.Find(sTIPO))
                                                cDC = New clDocumentCount(sTIPO)
                                                If dr IsNot Nothing Then
                                                    cDC.TipoDS = dr("DS")
                                                End If
                                                coll.Add(sTIPO, cDC)
                                            End If
                                            Select Case sSTATO
                                                Case "TER"
                                                    cDC.StatoTER += iTOT
                                                    cDocumentTot.StatoTER += iTOT
                                                Case "BLO"
                                                    cDC.StatoBLO += iTOT
                                                    cDocumentTot.StatoBLO += iTOT
                                                Case "DEL"
                                                    cDC.StatoDEL += iTOT
                                                    cDocumentTot.StatoDEL += iTOT
                                                Case Else 'case "CRE"
                                                    cDC.StatoCRE += iTOT
                                                    cDocumentTot.StatoCRE += iTOT
                                            End Select
                                        End If
                                    End While
                                End Using
                            End Using
                            cDBConnection.Close()
                        End Using
                    End With
                End If
                ' Reached even when the connection string is empty, so Init then succeeds with
                ' only the empty ALL entry.
                bRet = True
            End If

            Return bRet

        Catch ex As Exception
            bRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
            Return bRet
        Finally
            ' Runs on every path, so cDocumentCounts always holds at least the ALL entry; with no
            ' data its zero total makes the content handler show the no-tiles placeholder.
            cDocumentCounts = If(coll Is Nothing, Nothing, coll.Values.ToArray)
        End Try
    End Function

    ''' <summary>
    ''' For indexes 1 to 4 it pairs the value cDocumentTot(i) returns with label i and card variant
    ''' i, and sections whose value is zero are skipped. Each shown section gets a heading and then
    ''' tiles for every count, with proAppendTile deciding which ones appear.
    ''' </summary>
    Protected Overridable Function proAppendTiles(ByRef cDocumentTot As clDocumentCount, ByRef cParentDiv As tagBsDivContainer) As Boolean
        Dim arrLabels = {"Tutti i documenti",
                         "Documenti in preparazione",
                         "Documenti terminati",
                         "Documenti bloccati",
                         "Documenti nel cestino"
                         }
        Dim arrVariants = {enAdCardVariants.none,
                           enAdCardVariants.info,
                           enAdCardVariants.success,
                           enAdCardVariants.primary Or enAdCardVariants.info Or enAdCardVariants.outline Or enAdCardVariants.background,
                           enAdCardVariants.secondary Or enAdCardVariants.info Or enAdCardVariants.outline Or enAdCardVariants.background
                          }

        For i = 1 To 4
            ' The aggregate's value for this index decides whether the whole section, heading
            ' included, is rendered.
            Dim iTot As Integer = cDocumentTot(i)
            Dim cVariant = arrVariants(i)
            If iTot > 0 Then
                Dim cDivRow As tagBsDivRow = Nothing
                Dim iCount = 1
                ' The heading is disposed right after its text is appended, so it comes before the
                ' first row of tiles.
                Using tagTitle As New tagH(5, cParentDiv, "mb-2")
                    tagTitle.Tags.Append(BaseApp.GetString(arrLabels(i)))
                End Using

                For Each cdocumentCount In cDocumentCounts
                    If cDivRow Is Nothing Then
                        cDivRow = New tagBsDivRow(cParentDiv)
                        ' iCount starts at 1 for each new row and rises only when proAppendTile
                        ' reports a tile was added.
                        iCount = 1
                    End If
                    If proAppendTile(cdocumentCount, cDivRow, cVariant, i) Then
                        iCount += 1
                    End If
                    ' After the fourth tile iCount reaches 5, the row is closed, and the next
                    ' iteration opens a new one, so a row holds at most four tiles.
                    If iCount > 4 Then
                        cDivRow.Dispose()
                        cDivRow = Nothing
                    End If
                Next

                ' Closes a last row holding fewer than four tiles.
                If cDivRow IsNot Nothing Then
                    cDivRow.Dispose() : cDivRow = Nothing
                End If
            End If
        Next

        ' Always returns True; sections with no documents are skipped rather than reported.
        Return True
    End Function

End Class
End Namespace
