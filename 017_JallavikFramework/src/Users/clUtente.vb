Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Users.Events
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Windows.Forms

Namespace Jallavik.Framework.Users
    Public Class clUtente
        ' Eventi
        Private cEvents As EventHandlerList = Nothing

        ' Campi
        Private gUserGUID As Guid = Guid.Empty
        Private gOwnerGUID As Guid = Guid.Empty
        Private byRuolo As enRuoliUtente = enRuoliUtente.Ospite
        Private dtUltimoAccesso As DateTime = Date.MinValue

        ' Autorizzazioni
        Private lisAutorizzazioni As New FilterBindingList(Of clAutorizzazioneUtente)
        Private Shared lisLibreriaAutorizzazioni As New FilterBindingList(Of clAutorizzazioneUtente)

        ' Altri valori
        Private dicCampi As Dictionary(Of String, Object) = Nothing
        Private tabConfigurazione As DataTable = Nothing
        Private flLogged As Boolean = False
        Private flSync As Boolean = False
        Private boCanAskElevation As Boolean = False

        ' Statici
        Private Shared cCurrentUser As clUtente = Nothing
        Private Shared cSystemUser As clUtente = Nothing

#Region "Proprietà statiche"
        Public Shared Property LibreriaAutorizzazioni(ByVal iID As Integer) As clAutorizzazioneUtente
            Get
                For Each cAut In lisLibreriaAutorizzazioni
                    If cAut.ID = iID Then Return cAut
                Next
                '
                Return Nothing
            End Get
            Protected Friend Set(value As clAutorizzazioneUtente)
                Dim boCanAdd As Boolean = True
                '
                For Each cAut In lisLibreriaAutorizzazioni
                    If cAut.ID = iID Then
                        boCanAdd = False
                        Exit For
                    End If
                Next
                '
                If boCanAdd Then lisLibreriaAutorizzazioni.Add(value)
            End Set
        End Property
#End Region
        ' Proprietà statiche


        ' ** Comuni **
#Region "Shared"
        Public Shared Property CurrentUser() As clUtente
            Get
                If cCurrentUser Is Nothing Then cCurrentUser = New clUtente
                Return cCurrentUser
            End Get
            Set(ByVal value As clUtente)
                cCurrentUser = value
            End Set
        End Property

        Public Shared ReadOnly Property SystemUser() As clUtente
            Get
                If cSystemUser Is Nothing Then
                    cSystemUser = New clUtente
                    cSystemUser.UserGUID = Guid.Empty
                    cSystemUser("CI") = "System"
                    cSystemUser.Ruolo = enRuoliUtente.Sistema
                    cSystemUser.IsSync = True
                    cSystemUser.IsLogged = True
                End If
                '
                Return cSystemUser
            End Get
        End Property

        ''' <summary>
        ''' Il percorso di default SPI in cui è memorizzato il file 'sys-aut-XX.aut'.
        ''' </summary>
        ''' <returns>La URI del file 'sys-aut-XX.aut' nella cartella di sistema 'CommonApplicationData'.</returns>
        ''' <remarks>Il percorso della cartella privata e sicura NON può essere modificato.</remarks>
        Public Shared Function SystemUserPath() As String
            Dim sbPath As New StringBuilder(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
            sbPath.Append("\Jallavik s.r.l\Nduja\1.0\")
            sbPath.Append(BaseApp.Current.ProductInternalCode)
            sbPath.Append("\sys-aut-")
            sbPath.Append(clAutorizzazioneUtente.GruppoOperazioniMassimo.ToString())
            sbPath.Append(".aut")
            '
            Return sbPath.ToString()
        End Function
#End Region

#Region "Eventi"
        Public ReadOnly Property Events() As EventHandlerList
            'MemberOf Misc
            Get
                If cEvents Is Nothing Then cEvents = New EventHandlerList
                Return cEvents
            End Get
        End Property

        Protected Friend Function OnRequestCurrentUserAuthorization(ByVal cRequiredAuthorization As clAutorizzazioneUtente) As enAutorizzazioneElevata
            Dim enUserFeedBack As enAutorizzazioneElevata = enAutorizzazioneElevata.NonApplicato
            If cEvents IsNot Nothing AndAlso cEvents("RequestCurrentUserAuthorization") IsNot Nothing Then
                Dim cE As New RequestUserAuthorizationCancelEventArgs(cRequiredAuthorization, Me)
                RaiseEvent RequestCurrentUserAuthorization(Me, cE)
                '
                If Not cE.Cancel Then enUserFeedBack = cE.UserFeedBack
            End If
            '
            Return enUserFeedBack
        End Function
        Public Custom Event RequestCurrentUserAuthorization As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs)
            AddHandler(value As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                Dim dHandler As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs) = TryCast(Me.Events("RequestCurrentUserAuthorization"), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                If dHandler Is Nothing Then
                    Me.Events.AddHandler("RequestCurrentUserAuthorization", value)
                    Return
                End If
                Me.Events("RequestCurrentUserAuthorization") = DirectCast([Delegate].Combine(dHandler, value), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
            End AddHandler
            RemoveHandler(value As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                Dim dHandler As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs) = TryCast(Me.Events("RequestCurrentUserAuthorization"), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                If dHandler Is Nothing Then
                    Me.Events.RemoveHandler("RequestCurrentUserAuthorization", value)
                    Return
                End If
                Me.Events("RequestCurrentUserAuthorization") = DirectCast([Delegate].Remove(dHandler, value), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
            End RemoveHandler
            RaiseEvent(sender As clUtente, e As RequestUserAuthorizationCancelEventArgs)
                Dim dHandler As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs) = TryCast(Me.Events("RequestCurrentUserAuthorization"), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                If dHandler IsNot Nothing Then
                    For Each dSingle As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs) In dHandler.GetInvocationList()
                        dSingle.Invoke(sender, e)
                        If e.Cancel Then Exit For
                    Next
                End If
            End RaiseEvent
        End Event

        Protected Friend Overridable Function OnRequestAnotherUserAuthorization(ByVal cRequiredAuthorization As clAutorizzazioneUtente, ByRef cUserAuthorizing As clUtente) As enAutorizzazioneElevata
            Dim enUserFeedBack As enAutorizzazioneElevata = enAutorizzazioneElevata.NonApplicato
            cUserAuthorizing = Nothing
            If cEvents IsNot Nothing AndAlso cEvents("RequestAnotherUserAuthorization") IsNot Nothing Then
                Dim cE As New RequestUserAuthorizationCancelEventArgs(cRequiredAuthorization, Me)
                RaiseEvent RequestAnotherUserAuthorization(Me, cE)
                '
                If Not cE.Cancel Then enUserFeedBack = cE.UserFeedBack
                '
                If enUserFeedBack = enAutorizzazioneElevata.Consenti Or _
                   enUserFeedBack = enAutorizzazioneElevata.ConsentiQuestaSessione Or _
                   enUserFeedBack = enAutorizzazioneElevata.ConsentiUnaVolta Then cUserAuthorizing = cE.UserAuthorizing
            End If
            '
            Return enUserFeedBack
        End Function
        Public Custom Event RequestAnotherUserAuthorization As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs)
            AddHandler(value As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                Dim dHandler As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs) = TryCast(Me.Events("RequestAnotherUserAuthorization"), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                If dHandler Is Nothing Then
                    Me.Events.AddHandler("RequestAnotherUserAuthorization", value)
                    Return
                End If
                Me.Events("RequestAnotherUserAuthorization") = DirectCast([Delegate].Combine(dHandler, value), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
            End AddHandler
            RemoveHandler(value As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                Dim dHandler As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs) = TryCast(Me.Events("RequestAnotherUserAuthorization"), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                If dHandler Is Nothing Then
                    Me.Events.RemoveHandler("RequestAnotherUserAuthorization", value)
                    Return
                End If
                Me.Events("RequestAnotherUserAuthorization") = DirectCast([Delegate].Remove(dHandler, value), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
            End RemoveHandler
            RaiseEvent(sender As clUtente, e As RequestUserAuthorizationCancelEventArgs)
                Dim dHandler As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs) = TryCast(Me.Events("RequestAnotherUserAuthorization"), RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs))
                If dHandler IsNot Nothing Then
                    For Each dSingle As RequestUserAuthorizationCancelEventHandler(Of RequestUserAuthorizationCancelEventArgs) In dHandler.GetInvocationList()
                        dSingle.Invoke(sender, e)
                        If e.Cancel Then Exit For
                    Next
                End If
            End RaiseEvent
        End Event

        Protected Friend Function OnBeforeLogout() As Boolean
            Dim boResult As Boolean = True
            If cEvents IsNot Nothing AndAlso cEvents("BeforeLogout") IsNot Nothing Then
                Dim cE As New CancelEventArgs
                RaiseEvent BeforeLogout(Me, cE)
                boResult = Not cE.Cancel
            End If
            '
            Return boResult
        End Function
        Public Custom Event BeforeLogout As CancelEventHandler
            AddHandler(value As CancelEventHandler)
                Dim dHandler As CancelEventHandler = DirectCast(Me.Events("BeforeLogout"), CancelEventHandler)
                If dHandler Is Nothing Then
                    Me.Events.AddHandler("BeforeLogout", value)
                    Return
                End If
                Me.Events("BeforeLogout") = DirectCast([Delegate].Combine(dHandler, value), CancelEventHandler)
            End AddHandler
            RemoveHandler(value As CancelEventHandler)
                Dim dHandler As CancelEventHandler = DirectCast(Me.Events("BeforeLogout"), CancelEventHandler)
                If dHandler Is Nothing Then
                    Me.Events.RemoveHandler("BeforeLogout", value)
                    Return
                End If
                Me.Events("BeforeLogout") = DirectCast([Delegate].Remove(dHandler, value), CancelEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim dHandler As CancelEventHandler = DirectCast(Me.Events("BeforeLogout"), CancelEventHandler)
                If dHandler IsNot Nothing Then dHandler.Invoke(sender, e)
            End RaiseEvent
        End Event

        Protected Friend Function OnAfterLogout() As Boolean
            Dim boResult As Boolean = True
            If cEvents IsNot Nothing AndAlso cEvents("AfterLogout") IsNot Nothing Then
                Dim cE As New CancelEventArgs
                RaiseEvent AfterLogout(Me, cE)
                boResult = Not cE.Cancel
            End If
            '
            Return boResult
        End Function
        Public Custom Event AfterLogout As CancelEventHandler
            AddHandler(value As CancelEventHandler)
                Dim dHandler As CancelEventHandler = DirectCast(Me.Events("AfterLogout"), CancelEventHandler)
                If dHandler Is Nothing Then
                    Me.Events.AddHandler("AfterLogout", value)
                    Return
                End If
                Me.Events("AfterLogout") = DirectCast([Delegate].Combine(dHandler, value), CancelEventHandler)
            End AddHandler
            RemoveHandler(value As CancelEventHandler)
                Dim dHandler As CancelEventHandler = DirectCast(Me.Events("AfterLogout"), CancelEventHandler)
                If dHandler Is Nothing Then
                    Me.Events.RemoveHandler("AfterLogout", value)
                    Return
                End If
                Me.Events("AfterLogout") = DirectCast([Delegate].Remove(dHandler, value), CancelEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim dHandler As CancelEventHandler = DirectCast(Me.Events("AfterLogout"), CancelEventHandler)
                If dHandler IsNot Nothing Then dHandler.Invoke(sender, e)
            End RaiseEvent
        End Event

        Public Overridable Function OnChangingConfiguration(ByVal sKey As String, ByVal objNewValue As Object) As Boolean
            Dim boResult As Boolean = True
            If cEvents IsNot Nothing AndAlso cEvents("ChangingConfiguration") IsNot Nothing Then
                Dim cE As New ChangingConfigurationCancelEventArgs(sKey, objNewValue)
                RaiseEvent ChangingConfiguration(Me, cE)
                boResult = Not cE.Cancel
            End If
            '
            Return boResult
        End Function
        Public Custom Event ChangingConfiguration As ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs)
            AddHandler(value As ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs))
                Dim dHandler As ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs) = TryCast(Me.Events("ChangingConfiguration"), ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs))
                If dHandler Is Nothing Then
                    Me.Events.AddHandler("ChangingConfiguration", value)
                    Return
                End If
                Me.Events("ChangingConfiguration") = DirectCast([Delegate].Combine(dHandler, value), ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs))
            End AddHandler
            RemoveHandler(value As ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs))
                Dim dHandler As ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs) = TryCast(Me.Events("ChangingConfiguration"), ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs))
                If dHandler Is Nothing Then
                    Me.Events.RemoveHandler("ChangingConfiguration", value)
                    Return
                End If
                Me.Events("ChangingConfiguration") = DirectCast([Delegate].Remove(dHandler, value), ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs))
            End RemoveHandler
            RaiseEvent(sender As clUtente, e As ChangingConfigurationCancelEventArgs)
                Dim dHandler As ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs) = TryCast(Me.Events("ChangingConfiguration"), ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs))
                If dHandler IsNot Nothing Then
                    For Each dSingle As ChangingConfigurationCancelEventHandler(Of ChangingConfigurationCancelEventArgs) In dHandler.GetInvocationList()
                        dSingle.Invoke(sender, e)
                        If e.Cancel Then Exit For
                    Next
                End If
            End RaiseEvent
        End Event
#End Region
        ' Eventi

#Region "Proprietà"
        Public Property UserGUID() As Guid
            'MemberOf Misc
            Get
                Return gUserGUID
            End Get
            Set(ByVal gNew As Guid)
                If Me.gUserGUID <> gNew Then
                    Me.gUserGUID = gNew
                    Me.IsLogged = False
                End If
            End Set
        End Property

        Public Property OwnerGUID() As Guid
            'MemberOf Misc
            Get
                Return gOwnerGUID
            End Get
            Set(ByVal gOther As Guid)
                gOwnerGUID = gOther
            End Set
        End Property

        Public Property Ruolo() As enRuoliUtente
            'MemberOf Misc
            Get
                Return byRuolo
            End Get
            Set(value As enRuoliUtente)
                byRuolo = value
            End Set
        End Property

        Public Property UltimoAccesso() As DateTime
            'MemberOf Misc
            Get
                Return dtUltimoAccesso
            End Get
            Set(ByVal dtNew As Date)
                dtUltimoAccesso = dtNew
            End Set
        End Property

        Default Public Property Campi(ByVal sKey As String) As Object
            'MemberOf Dictionary
            Get
                Dim objValue As Object = Nothing
                '
                If dicCampi IsNot Nothing AndAlso dicCampi.Count <> 0 Then
                    If Not dicCampi.TryGetValue(sKey, objValue) Then objValue = Nothing
                End If
                '
                Return objValue
            End Get
            Set(ByVal objNew As Object)
                If dicCampi Is Nothing Then dicCampi = New Dictionary(Of String, Object)(10)
                '
                If Not dicCampi.ContainsKey(sKey) Then
                    ' Aggiungo l'elemento
                    If objNew IsNot Nothing Then dicCampi.Add(sKey, objNew)
                Else
                    ' Modifico/Rimuovo l'elemento
                    If objNew IsNot Nothing Then
                        dicCampi(sKey) = objNew
                    Else
                        dicCampi.Remove(sKey)
                    End If
                End If
            End Set
        End Property
        Default Public ReadOnly Property Campi(ByVal sKey As String, ByVal objDefaultValue As Object) As Object
            'MemberOf Dictionary
            Get
                Dim objValue As Object = Me.Campi(sKey)
                '
                If objValue Is Nothing Then Return objDefaultValue
                '
                Return objValue
            End Get
        End Property

        Public Property Autorizzazioni(ByVal iID As Integer) As clAutorizzazioneUtente
            'MemberOf Security
            Get
                For Each cAut As clAutorizzazioneUtente In lisAutorizzazioni
                    If cAut.ID = iID Then Return cAut
                Next
                '
                Return Nothing
            End Get
            Protected Friend Set(value As clAutorizzazioneUtente)
                Dim boCanAdd As Boolean = True
                '
                For Each cAut As clAutorizzazioneUtente In lisAutorizzazioni
                    If cAut.ID = iID Then
                        boCanAdd = False
                        Exit For
                    End If
                Next
                '
                If boCanAdd Then lisAutorizzazioni.Add(value)
            End Set
        End Property

        Public Property Configurazione(ByVal sDato As String) As String
            'MemberOf Misc
            Get
                Dim sResult As String = String.Empty
                '
                If tabConfigurazione IsNot Nothing Then
                    Dim dr As DataRow = tabConfigurazione.Rows.Find(sDato)
                    If dr IsNot Nothing AndAlso Not dr.IsNull("Valore") Then sResult = dr("Valore").ToString
                End If
                '
                Return sResult
            End Get
            Set(ByVal sNew As String)
                If tabConfigurazione Is Nothing Then proCreateConfigurationTable()
                '
                If tabConfigurazione IsNot Nothing Then
                    Dim dr As DataRow = tabConfigurazione.Rows.Find(sDato)
                    If dr IsNot Nothing Then
                        ' Modifica
                        dr("Valore") = sNew
                    Else
                        dr = tabConfigurazione.NewRow
                        dr("GUID") = Guid.NewGuid
                        dr("ID") = tabConfigurazione.Rows.Count + 1
                        dr("Dato") = sDato
                        dr("Valore") = sNew
                        '
                        tabConfigurazione.Rows.Add(dr)
                    End If
                End If
            End Set
        End Property

        Public Property IsLogged() As Boolean
            'MemberOf Misc
            Get
                Return flLogged
            End Get
            Protected Set(ByVal flNew As Boolean)
                flLogged = flNew
            End Set
        End Property

        Public Property IsSync() As Boolean
            'MemberOf Misc
            Get
                Return flSync
            End Get
            Set(ByVal flNew As Boolean)
                flSync = flNew
            End Set
        End Property

        Public Property CanAskElevation() As Boolean
            'MemberOf Misc
            Get
                Return boCanAskElevation
            End Get
            Set(ByVal boNew As Boolean)
                boCanAskElevation = boNew
            End Set
        End Property
#End Region
        ' Proprietà


        ' ** Inizializzazione **
#Region "Metodi"
        Public Overridable Function Sync(ByRef rowUtente As DataRow, ByVal ParamArray sCampi() As String) As Boolean
            Dim boResult As Boolean = False
            '
            If rowUtente IsNot Nothing Then
                ' Inizializzazione
                Me.CanAskElevation = False
                Me.UltimoAccesso = Date.MinValue
                Me.dicCampi = Nothing
                Me.tabConfigurazione = Nothing
                '
                ' GUID Utente (se necessario per sbloccare il programma)
                If rowUtente.Table.Columns.Contains("GUID") AndAlso Not rowUtente.IsNull("GUID") Then Me.UserGUID = DirectCast(rowUtente("GUID"), Guid) ' impostiamo le chiavi di accesso
                '
                ' Sincronizzazione
                For Each sCampo As String In sCampi
                    If rowUtente.Table.Columns.Contains(sCampo) Then
                        Select Case sCampo.ToLowerInvariant
                            Case "password"
                                If rowUtente.IsNull(sCampo) Then
                                    Me("PasswordNULL") = "NULL"
                                    Me("Password") = Nothing
                                Else
                                    Me("PasswordNULL") = Nothing
                                    Me("Password") = rowUtente(sCampo).ToString
                                End If
                            Case "privilegio", "ruolo"
                                If rowUtente.IsNull(sCampo) Then
                                    Me.Ruolo = enRuoliUtente.Ospite
                                Else
                                    Me.Ruolo = CType(CByte(rowUtente(sCampo)), enRuoliUtente)
                                End If
                            Case "dtultimoaccesso"
                                If Not rowUtente.IsNull(sCampo) Then Me.UltimoAccesso = DirectCast(rowUtente(sCampo), Date)
                            Case "sys"
                                If rowUtente.IsNull(sCampo) Then
                                    Me(sCampo) = Nothing
                                Else
                                    If CBool(rowUtente(sCampo)) Then
                                        Me(sCampo) = "1"
                                    Else
                                        Me(sCampo) = Nothing
                                    End If
                                End If
                            Case Else
                                ' Tutti gli altri campi
                                If Not rowUtente.IsNull(sCampo) Then
                                    Me(sCampo) = rowUtente(sCampo).ToString
                                Else
                                    Me(sCampo) = Nothing
                                End If
                        End Select
                    End If
                Next
                '
                boResult = True
            End If
            ' Esito
            Me.IsSync = boResult
            Return Me.IsSync
        End Function
#End Region
        ' Inizializzazione


        ' ** Gestione Utenti e Credenziali **
#Region "Private"
        Public Function EncryptPassword(sPassIN As String) As String
            ' Controlliamo la password dell'utente
            Dim sResult As String = String.Empty
            Try
                ' Generiamo sia il codice di criptaggio in base a:
                ' - Global GUID dell'utente
                ' - Password
                ' - Global GUID di autenticazione (stabilita dallo sviluppatore e inserita in fase di configurazione in cDefine)
                ' e criptiamo la Password in INGRESSO
                Dim cTripleDES As New clTripleDES(Me.UserGUID.ToString & sPassIN, gOwnerGUID)
                sResult = cTripleDES.Encrypt(sPassIN)
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            '
            Return sResult
        End Function
#End Region
#Region "Pubblici"
        Public Overridable Function Login(ByVal sPassCheck As String) As Boolean
            ' Verifichiamo che le password combacino
            Dim boConfirm As Boolean = False
            If Me.IsSync Then
                boConfirm = (Me.EncryptPassword(sPassCheck) = Me.Campi("Password", String.Empty))
            End If
            '
            If boConfirm Then
                ' Attiviamo lo stato Login
                Me.IsLogged = True
                Me.UltimoAccesso = Now
                Return True
            Else
                ' Non setto il flag di logging
                Return False
            End If
        End Function
        Public Function Login() As Boolean
            If Not Me.IsLogged Then
                Me.IsLogged = True
                Me.UltimoAccesso = Now
            End If
            '
            Return Me.IsLogged
        End Function

        Public Function Logout() As Boolean
            Dim boResult As Boolean = False
            '
            If Me.IsLogged Then
                If Me.OnBeforeLogout Then
                    ' ** Logout **
                    Me.IsLogged = False
                    '
                    boResult = Me.OnAfterLogout
                Else
                    boResult = False
                End If

            End If
            '
            Return boResult
        End Function
#End Region
        ' Utenti e Credenziali


        ' ** Gestione autorizzazioni **
#Region "Accesso dati"
        Public Function GetAuthorization(ByVal iID As Integer) As clAutorizzazioneUtente
            ' ... Cerchiamo l'autorizzazioni tra quele assegnate
            Dim cResult As clAutorizzazioneUtente = Me.Autorizzazioni(iID)
            If cResult Is Nothing Then
                ' ... Nessuna autorizzazione o autorizzazione non disponibile
                '     nella lista delle autorizzazioni assegnate al momento della creazione dell'account
                Dim cAut As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(iID)
                If cAut IsNot Nothing Then
                    cResult = cAut.AssegnaUtente(Me)
                Else
                    ' ... Autorizzazione non trovata in libreria autorizzazioni
                    cResult = New clAutorizzazioneUtente
                    cResult.ID = iID
                    cResult.Valore = enValoreAutorizzazione.Nega
                End If
            End If

            '
            ' Esito
            Return cResult
        End Function
        Public Function GetAuthorization(ByVal sOggetto As String, ByVal byRuolo As enRuoliUtente, ByVal byTipoAccesso As enTipoAccesso) As clAutorizzazioneUtente
            Dim cResult As clAutorizzazioneUtente = Nothing

            ' ... Cerchiamo l'autorizzazioni tra quele assegnate
            For Each cAut As clAutorizzazioneUtente In lisAutorizzazioni
                If cAut.Oggetto = sOggetto Then
                    ' ... Confrontiamo le autorizzazioni utente secondo gli operatori
                    If cAut > cResult Then cResult = cAut
                End If
            Next
            '
            If cResult Is Nothing Then
                ' ... Nessuna autorizzazione o autorizzazione non disponibile
                '     nella lista delle autorizzazioni assegnate al momento della creazione dell'account
                cResult = New clAutorizzazioneUtente(sOggetto, byTipoAccesso, byRuolo)
                cResult.Valore = enValoreAutorizzazione.Nega
            End If
            '
            ' Esito
            Return cResult
        End Function

        Public Function GetAuthorization(ByVal cAutRichiesta As clAutorizzazioneUtente) As clAutorizzazioneUtente
            ' Esame autorizzazione
            Dim cResult As clAutorizzazioneUtente = Nothing
            '
            ' ... Cerchiamo prima l'autorizzazione per ID
            If cAutRichiesta.ID <> 0 Then
                cResult = Me.GetAuthorization(cAutRichiesta.ID)
            End If
            '
            If cResult Is Nothing OrElse cResult.Valore <> enValoreAutorizzazione.Nega Then
                ' ... Cerchiamo l'autorizzazioni tra quele assegnate
                For Each cAut As clAutorizzazioneUtente In lisAutorizzazioni
                    If cAut.Oggetto = cAutRichiesta.Oggetto Then
                        ' ... Confrontiamo le autorizzazioni utente secondo gli operatori
                        If cAut >= cAutRichiesta Then
                            If cResult Is Nothing Then
                                cResult = cAut
                            Else
                                ' ... Esaminiamo la autorizzazione primaria ma valutiamo
                                '     se aumentare il livello di accesso tramite le autorizzazioni
                                '     subordinate
                                If cAut > cResult Then cResult = cAut
                            End If
                        End If
                    End If
                Next
            End If
            '
            If cResult Is Nothing Then
                ' ... Nessuna autorizzazione o autorizzazione non disponibile
                '     nella lista delle autorizzazioni assegnate al momento della creazione dell'account
                cResult = cAutRichiesta.AssegnaUtente(Me)
            End If

            '
            Return cResult
        End Function

        Public Function GetAuthorizationFromAnotherUser(ByVal iID As Integer, ByVal cAutRichiesta As clAutorizzazioneUtente, ByVal ParamArray sPara() As String) As enAutorizzazioneElevata
            Dim enUserFeedBack As enAutorizzazioneElevata = enAutorizzazioneElevata.Nega
            '
            ' Dobbiamo verificare se l'utente corrente è l'utente 'Admin' o se
            ' l'utente corrente richiede l'accesso come un altro utente
            Dim gAdmin As Guid = BaseApp.Current.GlobalGUID("Admin")
            If gAdmin = Guid.Empty Then gAdmin = Guid.NewGuid
            '
            If Me.UserGUID = gAdmin Then
                ' L'utente Admin è autorizzato a creare l'utenza 'Admin'
                ' ** Handler generico per ricevere la richiesta di autorizzazione da un altro utente **
                Dim cAuthRequired As deleEventAuthorizationRequired =
                    Function(iIDRif As Integer, objInvoker As Object, cSecurityAuthorization As clAutorizzazioneUtente) As enMsgBoxResult
                        If cSecurityAuthorization IsNot Nothing Then
                            ' Raise Evento
                            enUserFeedBack = Me.OnRequestCurrentUserAuthorization(cSecurityAuthorization)
                            '
                            If enUserFeedBack = enAutorizzazioneElevata.Consenti Or _
                               enUserFeedBack = enAutorizzazioneElevata.ConsentiQuestaSessione Then
                                Dim cAdminAuth As clAutorizzazioneUtente = Me.GetAuthorization(cSecurityAuthorization.ID)
                                cAdminAuth.Valore = enValoreAutorizzazione.Consenti
                                Me.Autorizzazioni(cSecurityAuthorization.ID) = cAdminAuth
                            End If
                        End If
                        '
                        Return enMsgBoxResult.Ok
                    End Function
                If BaseApp.Current.EventMan.Generate(iID, cAutRichiesta, cAuthRequired, sPara) Then BaseApp.Current.EventMan.Display()
            Else
                ' ... Utente generico
                Dim cAuthRequired As deleEventAuthorizationRequired = Nothing
                If Me.CanAskElevation Then
                    ' ... Possibilità di elevazione dei privilegi dell'utente corrente per soddisfare
                    '     la richiesta di abilitazione di un'operazione
                    ' ** Handler generico per ricevere la richiesta di autorizzazione da un altro utente (fase di elevazione) **
                    cAuthRequired =
                        Function(iIDRif As Integer, objInvoker As Object, cSecurityAuthorization As clAutorizzazioneUtente) As enMsgBoxResult
                            If cSecurityAuthorization IsNot Nothing Then
                                ' Raise Evento
                                Dim cUserAuthorizing As clUtente = Nothing
                                enUserFeedBack = Me.OnRequestAnotherUserAuthorization(cSecurityAuthorization, cUserAuthorizing)
                                '
                                If cUserAuthorizing IsNot Nothing Then
                                    If enUserFeedBack = enAutorizzazioneElevata.Consenti Or _
                                       enUserFeedBack = enAutorizzazioneElevata.ConsentiQuestaSessione Then
                                        ' ... Consenti l'autorizzazione dell'utente 'Admin' all'utente corrente (elevazione dei privilegi)
                                        '
                                        ' ... Carichiamo il valore primario dell'autorizzazione e quelli secondari
                                        Dim cMyAuth As clAutorizzazioneUtente = Me.GetAuthorization(cSecurityAuthorization.ID)
                                        Dim cRequestAuth As clAutorizzazioneUtente = cUserAuthorizing.Autorizzazioni(cSecurityAuthorization.ID)
                                        cMyAuth.Valore = cRequestAuth.Valore
                                        Me.Autorizzazioni(cSecurityAuthorization.ID) = cMyAuth
                                        ' ... Aggiornamento flags secondari (solo uno questa
                                        '     parte in quanto garantisce solo estensioni e non
                                        '     quella di restrizioni permessi)
                                        Dim dicFlagsSecondari As Dictionary(Of Guid, enValoreAutorizzazione) = cRequestAuth.GetGUIDDictionary
                                        If dicFlagsSecondari IsNot Nothing AndAlso dicFlagsSecondari.Count > 0 Then
                                            For Each dicEl In dicFlagsSecondari
                                                cMyAuth.ValorePerGUID(dicEl.Key) = dicEl.Value
                                            Next
                                        End If
                                    End If
                                Else
                                    enUserFeedBack = enAutorizzazioneElevata.Nega
                                End If
                            End If
                            '
                            Return enMsgBoxResult.Ok
                        End Function
                End If
                If BaseApp.Current.EventMan.Generate(iID, cAutRichiesta, cAuthRequired, sPara) Then BaseApp.Current.EventMan.Display()
            End If
            '
            Return enUserFeedBack
        End Function
#End Region

#Region "Modalità Autorizzazioni"
        ''' <summary>
        ''' Restituisce la lista delle autorizzazioni di un utente.
        ''' </summary>
        ''' <returns>La lista delle autorizzazioni di un utente.</returns>
        ''' <remarks>Le autorizzazioni normali di un utente.</remarks>
        Public Function ListaAutorizzazioni() As FilterBindingList(Of clAutorizzazioneUtente)
            Return lisAutorizzazioni
        End Function

        ''' <summary>
        ''' Carica una lista di autorizzazioni di un utente da uno stream
        ''' </summary>
        ''' <param name="strIN">Stream di ingresso con la lista delle autorizzazioni serializzata (in formato binario)</param>
        ''' <returns>True se la lista in entrata è un multiplo di variabili di tipo clAutorizzazioneUtente, False altrimenti</returns>
        Public Function LoadAutorizzazioni(ByVal strIN As Stream) As Boolean
            Return Me.proInternalLoadAutorizzazioni(strIN, lisAutorizzazioni)
        End Function

        ''' <summary>
        ''' Salva la lista corrente delle autorizzazioni in uno stream
        ''' </summary>
        ''' <param name="strOUT">Stream di uscita (in formato binario)</param>
        ''' <returns>True se l'operazione di Serializzazione accade correttamente, False altrimenti</returns>
        ''' <remarks>Deve essere chiamato il LockObject per passare in lettura la lista.</remarks>
        ''' <example>Nduja1.pw è il contenitore privato <b>e sicuro</b> delle autorizzazioni, aggiungi l'estenzione .aut per catalogare il file di autorizzazioni per l'utente corrente.</example>
        Public Function SaveAutorizzazioni(ByRef strOUT As Stream) As Boolean
            Return Me.proInternalSaveAutorizzazioni(strOUT, lisAutorizzazioni)
        End Function

        ''' <summary>
        ''' Imposta le autorizzazioni di questo utente uguali a quelle disponibili in libreria.
        ''' </summary>
        ''' <returns>Ritorna un valore True se è stato possibile eseguire l'impostazione della autorizzazioni di default, altrimenti False (se l'utente non è valido)</returns>
        ''' <remarks>
        ''' <para>Tutte le autorizzazioni verranno azzerate e poi impostate uguali a quelle di default.</para>
        ''' <para>Per eseguire questa operazione è necessario accettare le impostazioni. Si rimanda a <b>clUtente.Sync</b>.</para>
        ''' </remarks>
        Public Function SetAuthorizationDefault() As Boolean
            Return Me.SetAuthorizationDefault(0)
        End Function

        ''' <summary>
        ''' Imposta le autorizzazioni di questo utente uguali a quelle disponibili in libreria con gruppo operazioni uguale o superiore a quello fornito in input (utilizzare con cautela).
        ''' </summary>
        ''' <param name="iMinGruppoOperazioni"></param>
        ''' <returns>Ritorna un valore True se è stato possibile eseguire l'impostazione della autorizzazioni di default, altrimenti False (se l'utente non è valido)</returns>
        ''' <remarks>
        ''' <para>Tutte le autorizzazioni verranno azzerate e poi impostate uguali a quelle di default.</para>
        ''' <para>Per eseguire questa operazione è necessario accettare le impostazioni. Si rimanda a <b>clUtente.Sync</b>.</para>
        ''' </remarks>
        Public Function SetAuthorizationDefault(ByVal iMinGruppoOperazioni As Integer) As Boolean
            Dim boResult As Boolean = False
            '
            If iMinGruppoOperazioni = 0 Then lisAutorizzazioni.Clear() ' ... Utilizziamo questa opzione se stiaml facendo il reset di tutto l'array
            If Me.IsSync Then
                ' Impostiamo tutte le autorizzazioni uguali a quella di default che hanno GruppoOperazioni corretto
                For Each cAut In lisLibreriaAutorizzazioni
                    If cAut.GruppoOperazioni >= iMinGruppoOperazioni Then
                        If Me.Ruolo = enRuoliUtente.Sistema Then
                            ' ... Nel caso in cui l'utente Sistema vengono selezionate le opzioni ristrette e quelle con valore uguale
                            If cAut.Ruolo = enRuoliUtente.Sistema Then cAut.AssegnaUtente(Me)
                        Else
                            If cAut.Ruolo < enRuoliUtente.Sistema Then cAut.AssegnaUtente(Me)
                        End If
                    End If
                Next
                '
                boResult = True
            End If

            '
            Return boResult
        End Function
#End Region
        ' Autorizzazioni


        ' ** Modalità Gestione libreria autorizzazioni **
#Region "Modalità Gestione libreria autorizzazioni"
        ''' <summary>
        ''' Restituisce la lista delle autorizzazioni di libreria di questa autorizzazione.
        ''' </summary>
        ''' <returns>La lista delle autorizzazioni di questa autorizzazione utente.</returns>
        ''' <remarks>
        ''' <para>Utilizzare questa lista quando vengono eseguite modifiche manuali da 
        ''' procedure interne.
        ''' </para></remarks>
        Friend Function ListaLibreriaAutorizzazioni() As FilterBindingList(Of clAutorizzazioneUtente)
            Return lisLibreriaAutorizzazioni
        End Function

        ''' <summary>
        ''' Carica una lista di autorizzazioni di libreria da uno stream
        ''' </summary>
        ''' <param name="strIN">Stream di ingresso con la lista delle autorizzazioni serializzata (in formato binario)</param>
        ''' <returns>True se la lista in entrata è un multiplo di variabili di tipo clAutorizzazioneUtente come previsto, False altrimenti</returns>
        ''' <remarks>
        ''' <para>Il livello di legame con l'utente corrente risulta 1 (è l'utente corrente)</para>
        ''' <para>L'utente caricato è sempre 0 (tutti gli utenti)</para>
        ''' </remarks>
        Public Function LoadLibreriaAutorizzazioni(ByVal strIN As Stream) As Boolean
            Return Me.proInternalLoadAutorizzazioni(strIN, lisLibreriaAutorizzazioni)
        End Function

        ''' <summary>
        ''' Salva la lista corrente delle autorizzazioni in uno stream
        ''' </summary>
        ''' <param name="strOUT">Stream di uscita (in formato binario)</param>
        ''' <returns>True se l'operazione di Serializzazione accade correttamente, False altrimenti</returns>
        ''' <remarks>Deve essere chiamato il LockObject per passare in lettura la lista.</remarks>
        ''' <example>Nduja1.pw è il contenitore privato <b>e sicuro</b> delle autorizzazioni, aggiungi l'estenzione .aut per catalogare il file di autorizzazioni per l'utente corrente.</example>
        Public Function SaveLibreriaAutorizzazioni(ByRef strOUT As Stream) As Boolean
            Return Me.proInternalSaveAutorizzazioni(strOUT, lisLibreriaAutorizzazioni)
        End Function
#End Region
        ' Gestione Autorizzazioni


        ' ** Configurazione **
#Region "Shared"
        Public Function ImportaConfigurazione(ByVal rowsSource() As DataRow) As Integer
            ' Importazione della tabella Configurazione
            '
            Dim iResult As Integer = 0
            '
            Try
                If rowsSource IsNot Nothing AndAlso rowsSource.Length > 0 Then
                    ' ... Inizializziamo l'esito
                    proCreateConfigurationTable()
                    '
                    If tabConfigurazione IsNot Nothing Then
                        For Each rowCurrent As DataRow In rowsSource
                            ' ... Importiamo ogni riga in ingresso
                            '
                            Dim boRowOK As Boolean = False
                            Dim rowNew As DataRow = tabConfigurazione.NewRow
                            '
                            For Each colCurrent As DataColumn In rowCurrent.Table.Columns
                                ' ... Importazione di ogni singolo campo che ha valori corretti
                                If tabConfigurazione.Columns.Contains(colCurrent.ColumnName) Then
                                    If colCurrent.ColumnName = "Dato" Then
                                        ' ... Controllo sul Dato non NULL e non Duplicato
                                        If rowCurrent.IsNull(colCurrent) Then
                                            ' ... Non inserisco record senza Dato
                                            boRowOK = True
                                            Exit For
                                        Else
                                            If tabConfigurazione.Rows.Find(rowCurrent(colCurrent).ToString) IsNot Nothing Then
                                                ' ... Chiave primaria già presente nella tabella corrente
                                                '     non sarà possibile inserire il record
                                                boRowOK = True
                                                Exit For
                                            End If
                                        End If
                                    End If
                                    ' ... Importazione di un valore
                                    If Not rowCurrent.IsNull(colCurrent) Then rowNew(colCurrent.ColumnName) = rowCurrent(colCurrent)
                                End If
                            Next
                            '
                            If Not boRowOK Then
                                ' Aggiungiamo il record
                                tabConfigurazione.Rows.Add(rowNew)
                                iResult += 1
                            Else
                                ' Annulliamo il record
                                rowNew = Nothing
                            End If
                        Next
                        '
                        tabConfigurazione.AcceptChanges()
                    End If
                Else
                    tabConfigurazione = Nothing ' Inizializzazione parziale della proprietà
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                iResult = Integer.MinValue
            End Try
            '
            Return iResult
        End Function
        Public Function EsportaConfigurazione() As DataRow()
            'MemberOf Misc
            Return Me.EsportaConfigurazione(String.Empty, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        End Function
        Public Function EsportaConfigurazione(ByVal sFilter As String) As DataRow()
            Return Me.EsportaConfigurazione(sFilter, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        End Function
        Public Function EsportaConfigurazione(ByVal sFilter As String, ByVal iRecordState As DataViewRowState) As DataRow()
            If tabConfigurazione IsNot Nothing AndAlso tabConfigurazione.Rows.Count > 0 Then
                If iRecordState = 0 Then
                    Return tabConfigurazione.Select(sFilter, " ID ASC ")
                Else
                    Return tabConfigurazione.Select(sFilter, " ID ASC ", iRecordState)
                End If
            Else
                Return Nothing
            End If
        End Function
#End Region
        ' Configurazione


        ' ** Implementazione gestione array autorizzazioni **
#Region "Protected implementation"
        Protected Function proInternalLoadAutorizzazioni(ByVal strIN As Stream, ByRef lisOUT As FilterBindingList(Of clAutorizzazioneUtente)) As Boolean
            Dim boResult As Boolean = False
            If strIN Is Nothing Then Throw New NullReferenceException("Lo stream in lettura 'strIN' non può essere null")
            If lisOUT Is Nothing Then Throw New NullReferenceException("Il lista autorizzazioni 'lisOUT' non può essere null")
            '
            ' Caricamento
            Dim frmt As New BinaryFormatter
            frmt.AssemblyFormat = FormatterAssemblyStyle.Simple
            frmt.Binder = New clAut2ToAut4DeserializationBinder()
            Dim lisLoaded As FilterBindingList(Of clAutorizzazioneUtente) = DirectCast(frmt.Deserialize(strIN), FilterBindingList(Of clAutorizzazioneUtente))
            '
            If lisLoaded IsNot Nothing Then
                For Each cAut In lisLoaded
                    If cAut.UserGUID <> Me.UserGUID Then
                        BaseApp.Current.EventMan.Generate(9603, Me("CI", String.Empty).ToString, cAut.UserGUID.ToString)
                        Return False
                    End If
                Next
                '
                lisOUT = lisLoaded
                boResult = True
            End If
            '
            Return boResult
        End Function
        Protected Function proInternalSaveAutorizzazioni(ByRef strOUT As Stream, ByRef lisIN As FilterBindingList(Of clAutorizzazioneUtente)) As Boolean
            If strOUT Is Nothing Then Throw New NullReferenceException("Lo stream in scrittura 'strOUT' non può essere null")
            If lisIN Is Nothing Then Throw New NullReferenceException("La lista autorizzazioni 'lisIN' non può essere null")
            '
            ' Salvataggio
            Dim frmt As New BinaryFormatter()
            If Not String.IsNullOrEmpty(lisIN.Filter) Then lisIN.Filter = String.Empty
            frmt.Serialize(strOUT, lisIN)
            '
            Return True
        End Function
#End Region
        ' Gestione array autorizzazioni


        ' ** Protected gestione Array Configurazione **
#Region "Protected"
        Protected Sub proCreateConfigurationTable()
            Try
                tabConfigurazione = New DataTable("Configurazione")
                '
                With tabConfigurazione
                    .Columns.Add("GUID", GetType(Guid))
                    .Columns.Add("ID", GetType(Integer))
                    .Columns.Add("Dato", GetType(String))
                    .Columns.Add("Valore", GetType(String))
                    '
                    .Columns("Dato").AllowDBNull = False
                    .Columns("GUID").AllowDBNull = False
                    '
                    .PrimaryKey = New DataColumn() {.Columns("Dato")}
                End With

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub
#End Region
        ' Configurazione


        ' ** Ridefinizione std. metodi di output **
#Region "Output"
        ' Il toString è ridefinito per restituire al Dipendente queste funzionalità
        ' - Visualizzazione del codice identificativo in caso di utente loggato
        ' - Visualizzazione del <Sconosciuto> in caso di utente non loggato
        Public Overrides Function ToString() As String
            Dim sResult As String = String.Empty
            '
            Try
                If IsSync Then
                    sResult = Me("CI", "<sconosciuto>").ToString
                Else
                    sResult = "<sconosciuto>"
                End If
            Catch ex As Exception
                sResult = MyBase.ToString
            End Try
            '
            Return sResult
        End Function
#End Region

    End Class
End Namespace
