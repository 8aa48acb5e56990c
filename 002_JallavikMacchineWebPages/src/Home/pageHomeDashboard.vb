Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Javascript
Imports Jallavik.Macchine.Web.Pages.UI.Widgets
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo.Core


Namespace Home
    ''' <summary>
    ''' Questa è la prima pagina che vedono gli utenti quando accedono all’applicazione
    ''' </summary>
    <NAVPageAttribute("/home/dashboard.html", "Home | Dashboard", "it"),
     NAVPageAttribute("/home/dashboard.html", "Home | Dashboard", "en")>
    Partial Public Class pageHomeDashboard : Inherits pageHomeEmpty : Implements INavigationEvents
        Protected Const CFG_DASHBOARD_PREFIX = "navajo.fws.config.home.dashboard."

        ''' <summary>
        ''' Sono le tiles nel formato json.
        ''' Se l'utente ha personalizzato il proprio dashboard viene presa questa configurazione.
        ''' Altrimenti si prende la configurazione dei tiles di default, quelle cioè di sistema.
        ''' </summary>
        Private sDashboardTiles As String = String.Empty
        ''' <summary>
        ''' This key is used both as the per-user configuration key and as the application string
        ''' key for the default tiles; it equals CFG_DASHBOARD_PREFIX followed by "tiles".
        ''' </summary>
        Protected Const CFG_DASHBOARD_TILES = "navajo.fws.config.home.dashboard.tiles"

#Region "Predefined Events"

#Region "INavigationEvents"

        ''' <summary>
        ''' L'evento in questione viene generato quando la pagina o qualsiasi controllermaggiore della piramidale che 
        ''' costituisce la pagina stessa richiede la navigazione verso un'altra pagina o tab (o modale Bootstrap). 
        ''' </summary>
        ''' <param name="sender">Mittente, l'oggetto che ha richiesto la navigazione, in genere trattasi di componenti che implementano l'inteterfaccia INavajoIntegrityTags</param>
        ''' <param name="sSource">Origine della navigazione</param>
        ''' <returns>Ritornare False se la navigazione verso tale pagina DEVE essere consentita</returns>
        Protected Overridable Function OnNavigating(sender As INavajoPage, sSource As String) As Boolean Implements INavigationEvents.OnNavigating
            ' With no subscriber to Navigating the function returns False.
            Dim bCancel As Boolean = False
            If MyBase.Events("Navigating") IsNot Nothing Then
                Dim e As New NavigatingCancelEventArgs(sSource)
                e.Cancel = False
                RaiseEvent Navigating(sender, e)
                bCancel = Not e.Cancel
            End If
            Return bCancel
        End Function

        Public Custom Event Navigating As NavigatingEventHandler(Of NavigatingCancelEventArgs) Implements INavigationEvents.Navigating
            AddHandler(value As NavigatingEventHandler(Of NavigatingCancelEventArgs))
                ' Handlers are stored in the base Events list under the key "Navigating"; Combine
                ' keeps all earlier subscribers in the multicast delegate.
                Dim nav As NavigatingEventHandler(Of NavigatingCancelEventArgs) = MyBase.Events("Navigating")
                If nav Is Nothing Then
                    MyBase.Events.AddHandler("Navigating", value)
                Else
                    MyBase.Events("Navigating") = [Delegate].Combine(nav, value)
                End If
            End AddHandler

            RemoveHandler(value As NavigatingEventHandler(Of NavigatingCancelEventArgs))
                Dim nav As NavigatingEventHandler(Of NavigatingCancelEventArgs) = MyBase.Events("Navigating")
                If nav Is Nothing Then
                    MyBase.Events.RemoveHandler("Navigating", value)
                Else
                    MyBase.Events("Navigating") = [Delegate].Remove(nav, value)
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As NavigatingCancelEventArgs)
                Dim nav As NavigatingEventHandler(Of NavigatingCancelEventArgs) = MyBase.Events("Navigating")
                ' Every subscriber receives the same event args, so the last handler to set Cancel
                ' decides the outcome.
                If (nav IsNot Nothing) Then nav.Invoke(sender, e)
            End RaiseEvent
        End Event


#End Region

#End Region

        ''' <summary>
        ''' Restituisce o setta la configurazione delle tiles dello user corrente
        ''' </summary>
        Public Property DashboardTiles() As String
            Get
                'carica la configurazione delle tiles dell'utente solo al primo caricamento della pagina
                If String.IsNullOrEmpty(sDashboardTiles) Then
                    'la property non ha letto nessun valore in precedenza oppure ne ha letto uno vuoto, prova prima lo user...
                    sDashboardTiles = clUtente.CurrentUser.Configurazione(CFG_DASHBOARD_TILES)

                    'se non trova il dato utente allora legge dalla configurazione...
                    If String.IsNullOrEmpty(sDashboardTiles) Then
                        sDashboardTiles = Framework.App.BaseApp.GetString(CFG_DASHBOARD_TILES)

                        'se appstring non trova la chiave allora ritorna la chiave stessa, siano in false e ritorna vuota
                        If sDashboardTiles = CFG_DASHBOARD_TILES Then sDashboardTiles = String.Empty
                        'L'user corrente non ha nessuna configurazione per il dashboard, quindi carica quella di default
                    End If
                End If

                Return sDashboardTiles
            End Get
            Set(value As String)
                ' The comparison is against the cached field, not the resolved value: if the
                ' getter has not run yet, assigning the default tiles still saves them as the
                ' user's own configuration.
                If sDashboardTiles <> value Then
                    'Salva la configurazione dell'utente
                    sDashboardTiles = value
                    clUtente.CurrentUser.Configurazione(CFG_DASHBOARD_TILES) = sDashboardTiles
                End If
            End Set
        End Property

        ''' <summary>
        ''' Inizializza la pagina
        ''' </summary>
        ''' <returns>System.Boolean.</returns>
        Public Overrides Function Init() As Boolean
            Dim bishandled As Boolean = False
            If MyBase.Init Then
                'Inizializza BOX SPAM
                Dim spambanner As tagBsDivAlert = proInitSpamBanner()

                ' The system user's value wins whenever it is non-empty, so a current user's
                ' acceptance only affects the banner while the system user has no value of its
                ' own.
                Dim sPrivacy As String = If(String.IsNullOrEmpty(clUtente.SystemUser.Configurazione("CEM4180500.Utente.Privacy.Ok")), clUtente.CurrentUser.Configurazione("CEM4180500.Utente.Privacy.Ok"), clUtente.SystemUser.Configurazione("CEM4180500.Utente.Privacy.Ok"))

                Dim privacyBanner As tagBsDivAlert = proInitPrivacyBanner(sPrivacy)

                If spambanner IsNot Nothing Then Me("spam") = spambanner
                If privacyBanner IsNot Nothing Then Me("privacy") = privacyBanner

                ' Reading DashboardTiles here performs the first load, from the user configuration
                ' or else from the application default.
                proInitTiles(Me.DashboardTiles)

                bishandled = True
            End If
            ' If the base Init fails, no banner or tile is built and False is returned.
            Init = bishandled
        End Function


        Private Sub pageHomeDashboard_GeneratingModalPrivacy(sender As Object, e As CancelEventArgs(Of tagDiv))
            Dim m As tagDiv = e.Value
            If Not e.Cancel AndAlso m IsNot Nothing Then
                ' The id "showPrivacy" must match the selector used by the banner button and by
                ' the hide call in the accept script.
                Using dg As New tagBsDivModal(m, String.Empty, "showPrivacy")

                    Using New tagBsButtonClose(dg.Header)
                    End Using

                    dg.HeaderH4.Tags.Append(Framework.App.BaseApp.GetString("Informativa Privacy"), enStringContent.Clean)

                    dg.Body.Tags.Append("<form>", enStringContent.Clean)

                    Using h As New tagDiv(dg.Body, "form-group")
                        h.Tags.Append("<textarea readonly rows=""15"" class=""form-control"" id=""privacy"">", enStringContent.Clean)
                        h.Tags.Append(Framework.App.BaseApp.GetString(CType(Nothing, Reflection.Assembly), "privacy", String.Empty), enStringContent.Clean)
                        h.Tags.Append("</textarea>", enStringContent.Clean)
                    End Using

                    dg.Body.Tags.Append("</form>", enStringContent.Clean)

                    Using a As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_default, dg.Footer, jsBsModals.DataDismissModal)
                        a.Tags.Append(Framework.App.BaseApp.GetString("Annulla"), enStringContent.Clean)
                    End Using

                    ' The id "privacyAccept" is the element the click script below binds to;
                    ' changing one requires changing the other.
                    Using a As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_primary, dg.Footer, String.Empty, "privacyAccept")
                        a.Tags.Append(Framework.App.BaseApp.GetString("Accetto le condizioni"), enStringContent.Clean)
                    End Using

                End Using


                ' The script is registered under the button selector, so only one click handler
                ' per page is kept.
                Dim sBuilder As New StringBuilder("$(""#privacyAccept"").click(function(){")
                ' The parameter value must contain the marker checked in proInitPrivacyBanner;
                ' privacy_ModalAccept stores it as the current user's configuration.
                sBuilder.Append(tagButton.OnClickNavigateNavajo(Me.Parent.CreateDelegateURL(Of Object)(AddressOf privacy_ModalAccept, Framework.App.BaseApp.GetString("Accetto le condizioni"), New clDictionaryResolver From {{"CEM4180500.Utente.Privacy.Ok", "UE2016/679;"}})))
                sBuilder.AppendLine(";")
                sBuilder.AppendLine("$('#showPrivacy').modal('hide');")
                ' Reloading reruns Init, which re-reads the stored value and leaves out the banner
                ' once the marker is present.
                sBuilder.AppendLine("window.external.ReloadCurrentPage();")
                sBuilder.AppendLine("});")
                Me.Functions("#privacyAccept") = sBuilder.ToString

            End If
        End Sub

        ''' <summary>
        ''' Il metodo di delega provvede a fornire all'evento il valore di default da associare alle "Tiles" dei selettori rapidi. 
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub wdg_DefaultValueProvider(sender As Object, e As Framework.CancelEventArgs(Of String))
            ' Every tile type, and any other sender, gets "0" as its default value.
            If TypeOf (sender) Is wdgTileRecentsCount Then
                e.Value = "0"
            ElseIf TypeOf (sender) Is wdgTileProjectsCount Then
                e.Value = "0"
            ElseIf TypeOf (sender) Is wdgTileMachineriesCount Then
                e.Value = "0"
            ElseIf TypeOf (sender) Is wdgTileDocumentsCount Then
                e.Value = "0"
            Else
                e.Value = "0"
            End If
        End Sub

        ''' <summary>
        ''' Evento che viene emesso a seguito della presa d'atto delle condizioni di Privacy rispetto al regolamento europeo.
        ''' Si limita a prendere atto della presa conoscenza delle condizioni attraverso la verifica della presenza del parametro di privacy nella collezione parameters
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub privacy_ModalAccept(sender As Framework.UI.Navajo.clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
            ' If the parameter is missing, navigation is cancelled and nothing is written to the
            ' user configuration.
            If e.Parameters.ContainsKey("CEM4180500.Utente.Privacy.Ok") Then
                clUtente.CurrentUser.Configurazione("CEM4180500.Utente.Privacy.Ok") = e.Parameters("CEM4180500.Utente.Privacy.Ok")
                e.Cancel = False
            Else
                e.Cancel = True
            End If
        End Sub


        Protected Function proInitSpamBanner() As tagBsDivAlert
            Dim dialog As tagBsDivAlert = Nothing
            Try
                dialog = New tagBsDivAlert(enBsAlertOptions.alert_info)

                Dim dire As Guid = Jallavik.Framework.App.BaseApp.Current.GlobalGUID("Direttiva")
                'Mostra informazioni informative al cambiamento della Direttiva alternativa abilitata

                Dim symb As New tagGnFAwesome(enSymbolsAwesome.fa_info_circle)
                Dim h As New tagH(4), pr As New tagP
                ' The button opens the properties of the current Societa object, passing the tab
                ' page as a string parameter.
                Dim sUrlProp As Uri = Me.Parent.CreateDelegateURL(Of Object)(AddressOf Jallavik.Macchine.Core.Bridge.WinManager_OpenPro, Framework.App.BaseApp.GetString("Proprietà"),
                                                                  New clDictionaryResolver From {
                                                                    {"sObject", "Societa"},
                                                                    {"gGUID", Framework.App.BaseApp.Current.GlobalGUID("Societa").ToString},
                                                                    {enDefaultParameters.TabPages.ToString, "3"}})

                Dim sign As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_edit)
                Dim btn As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_primary, enBsButtonSizes.NOT_SET, New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(sUrlProp)))

                h.Tags.Add(symb)
                ' Both the Italian and English names are checked, so either regulation entry
                ' counts as the regulation being active and the banner offers the way back to the
                ' directive. Any other GUID, including an empty one, takes the Else branch.
                If dire = Framework.App.BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230") Or dire = Framework.App.BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230") Then
                    h.Tags.Append(" " & Framework.App.BaseApp.GetString("Direttiva 2006/42/CE"), enStringContent.Clean)
                    pr.Tags.Append(Framework.App.BaseApp.GetStringFormat("{0} è stato configurato con il nuovo Regolamento (UE) 2023/1230, fai click sul pulsante sottostante se vuoi tornare alla Direttiva 2006/42/CE.", Framework.App.BaseApp.Current.PublicName), enStringContent.Clean)
                    pr.Tags.AppendRow()
                    btn.Tags.Add(sign)

                    btn.Tags.Append(Framework.App.BaseApp.GetString("Seleziona Direttiva 2006/42/CE"), enStringContent.Clean)
                Else
                    h.Tags.Append(" " & Framework.App.BaseApp.GetString("Regolamento (UE) 2023/1230"), enStringContent.Clean)
                    pr.Tags.Append(Framework.App.BaseApp.GetStringFormat("{0} è stato aggiornato al nuovo Regolamento (UE) 2023/1230, fai click sul pulsante sottostante per passare dalla Direttiva 2006/42/CE al Regolamento (UE) 2023/1230.", Framework.App.BaseApp.Current.PublicName), enStringContent.Clean)
                    pr.Tags.AppendRow()
                    btn.Tags.Add(sign)
                    btn.Tags.Append(Framework.App.BaseApp.GetString("Seleziona Regolamento (UE) 2023/1230"), enStringContent.Clean)
                End If
                dialog.Tags.AddRange(New Object() {h, pr, btn}, False)

                ' On any exception the method returns Nothing and Init simply does not add the
                ' banner.
                Return dialog
            Catch ex As Exception
                dialog = Nothing
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return dialog
        End Function

        ''' <summary>
        ''' Inizializza il componente visuale di infobanner informativo dell'adeguamento al regolamento UE 2016/679
        ''' </summary>
        ''' <returns></returns>
        Protected Function proInitPrivacyBanner(sConfig As String) As tagBsDivAlert
            Dim privacybox As tagBsDivAlert = Nothing

            Try
                ' A Nothing sConfig makes Contains throw; the catch logs it, privacybox stays
                ' Nothing, and neither the banner nor the modal is produced. Any value containing
                ' the marker "UE2016/679;" hides the banner, wherever it sits in the string.
                If Not sConfig.Contains("UE2016/679;") Then
                    privacybox = New tagBsDivAlert(enBsAlertOptions.alert_warning)
                    Dim symb As New tagGnFAwesome(enSymbolsAwesome.fa_exclamation_circle)
                    Dim h As New tagH(4), pr As New tagP

                    Dim sign As New tagGnFAwesome(enSymbolsAwesome.fa_legal)

                    Dim btn As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_primary, enBsButtonSizes.NOT_SET, jsBsModals.GetAttributes("#showPrivacy"))

                    h.Tags.Add(symb)
                    h.Tags.Append(" " & Framework.App.BaseApp.GetString("Regolamento (UE) 2016/679 GDPR (General Data Protection Regulation)"), enStringContent.Clean)

                    pr.Tags.Append(Framework.App.BaseApp.GetString("tagPrivacyDivAlert"), enStringContent.Dirty)
                    pr.Tags.AppendRow()

                    btn.Tags.Add(sign)

                    btn.Tags.Append(Framework.App.BaseApp.GetString("Informativa Privacy"), enStringContent.Clean)

                    privacybox.Tags.AddRange(New Object() {h, pr, btn}, False)

                End If
            Catch ex As Exception
                ' On failure no banner is returned, so the Finally block does not register the
                ' modal either.
                privacybox = Nothing
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' The modal handler is attached only when a banner exists, so the modal is
                ' generated only when the banner button that opens it is shown.
                If privacybox IsNot Nothing Then
                    AddHandler GeneratingModals, AddressOf pageHomeDashboard_GeneratingModalPrivacy
                End If
            End Try

            Return privacybox
        End Function

        ''' <summary>
        ''' Inizializza le tiles dei Widgets dei widgets personalizzati nell'ambiente AeM
        ''' </summary>
        ''' <param name="sConfig">Configurazione dei tiles nel formato JSON</param>
        Protected Function proInitTiles(sConfig As String) As Boolean
            Dim side As Boolean = False
            Try
                If Not String.IsNullOrEmpty(sConfig) Then

                End If
            Catch ex As Exception
                side = False
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return side
        End Function


        Public Sub New()
            MyBase.New()
            AddHandler GeneratingContent, AddressOf pageHomeDashboard_GeneratingContent
        End Sub
    End Class

End Namespace
