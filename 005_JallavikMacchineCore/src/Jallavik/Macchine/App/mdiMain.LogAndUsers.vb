' Connects the main MDI form to the global logger and to the user system: it clears the log status
' panel, checks and elevates authorizations, handles logout and user switching, and saves or
' restores per-computer window sessions. InitializeIndicate sets both logger delegates before
' subscribing the form, and the logger can call the clear delegate from another thread.
' Authorization requests, logout and user changes all go through cUserMan, which must pass Init,
' and for logins also Sync, before any database save or login. After a user switch, the four
' handlers move from the old clUtente.CurrentUser to the new one.
Imports Jallavik.Macchine.Core
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Collections.Interfaces
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Controls
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Core.Time.Scheduler.Targets
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Nduja
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Framework.UI.Sharp.Common
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.Events
Imports Jallavik.Macchine.Core.DockPanels.Base
Imports Jallavik.Macchine.Core.DockPanels.SorterAndFilter
Imports Jallavik.Macchine.Core.Users
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.Users.Dialogs
Imports Jallavik.Macchine.Core.Users.Exceptions
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.WinManager.Extensions
Imports Jallavik.Macchine.Core.WinManager.Templates
Imports Jallavik.Macchine.Core.WinManager.Templates.Events
Imports cmbase = Jallavik.Macchine.Core.Resources.Resources

Namespace Global.Jallavik.Macchine.App
    Partial Public Class mdiMain
        Inherits System.Windows.Forms.Form
        Implements IAsyncNdujaCheckSupport, IAutoUpdaterBaseListener, ITaskTarget, IGlobalLoggerExtendedListener

#Region "Controlli"

#End Region 'Controlli

#Region "Delegati"

        'IGlobalLoggerExtendedListener

#End Region 'Delegati

#Region "Variabili private"

#End Region 'Variabili private

#Region "Implementazione IGlobalLoggerBaseListener"

        ''' <summary>
        ''' Holds the callback the global logger calls for each matching log entry;
        ''' InitializeIndicate points it at OnLogEventTriggered.
        ''' </summary>
        Public Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
            Get
                Return Me.deleLogEventTriggeredDelegate
            End Get
            Protected Set(value As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs))
                Me.deleLogEventTriggeredDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' Only entries at Info severity or above are passed to this listener.
        ''' </summary>
        Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerBaseListener.MinimalSeverity
            Get
                Return enGlobalLoggerSeverity.Info
            End Get
        End Property

        ''' <summary>
        ''' Two logger areas are named in a single semicolon-separated string; entries from other
        ''' areas are not delivered here.
        ''' </summary>
        Public ReadOnly Property TargetArea As String Implements IGlobalLoggerBaseListener.TargetArea
            Get
                Return "Indicate;Indicate.Direttiva"
            End Get
        End Property

        ''' <summary>
        ''' Holds the callback the global logger calls when a log is cleared; InitializeIndicate
        ''' sets it before subscribing.
        ''' </summary>
        Public Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerBaseListener.LogClearedDelegate
            Get
                Return Me.deleLogClearedDelegate
            End Get
            Protected Set(value As EventHandler(Of EventArgs(Of String)))
                Me.deleLogClearedDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' Must run before the logger can use either delegate, because Subscribe(Me) is called
        ''' last, after both delegates have been assigned.
        ''' </summary>
        Public Sub InitializeIndicate()
            ' LogListener
            Me.LogClearedDelegate = New EventHandler(Of EventArgs(Of String))(
                Sub(sender As Object, e As EventArgs(Of String))
                    ' When called off the UI thread, the same delegate is queued to the UI thread
                    ' with the original arguments, and this call returns. The second call finds
                    ' InvokeRequired false and clears the panel.
                    If clThreadSafeCalls.InvokeRequired Then
                        clThreadSafeCalls.Invoke(Me.LogClearedDelegate, sender, e)
                        Return
                    End If
                    ' Errors while clearing the status panel are swallowed so a UI problem cannot
                    ' reach the logger.
                    Try
                        Me.panInfo.Text = String.Empty
                        Me.panInfo.Image = Nothing
                    Catch ex As Exception
                        'Ignora
                    End Try
                End Sub)
            ' Log entries are forwarded to OnLogEventTriggered, which is defined elsewhere in the
            ' partial class.
            Me.LogEventTriggeredDelegate = AddressOf OnLogEventTriggered
            ' Subscribe logger
            BaseApp.Current.GlobalLogger.Subscribe(Me)
        End Sub

#End Region

        ''' <summary>
        ''' Marked Obsolete; callers get a compiler warning. Exported configuration rows are merged
        ''' into the stored UtenteConfigurazione table, and the result is written back.
        ''' </summary>
        <Obsolete()>
        Private Function priSaveUserSetting() As Boolean
            ' Returns True on a successful update and also when nothing is exported; returns False
            ' only when an exception is caught and logged.
            Dim bRet As Boolean = False
            Try
                Dim drDataRows() As DataRow
                ' The exported rows must have GUID, ID, Dato and Valore columns, because the loop
                ' below reads each of them by name.
                drDataRows = clUtente.CurrentUser.EsportaConfigurazione
                If drDataRows IsNot Nothing AndAlso drDataRows.Length > 0 Then
                    Dim ds As cemfuDataSet
                    ds = New cemfuDataSet
                    ' The data object is built from the "cemfu.sqlclient" provider and the
                    ' application directory, and is cast to a DataSet-based data object for Fill
                    ' and Update.
                    Dim doo As IDataObject(Of DataSet) = CType(New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath).Create("UtenteConfigurazione"), IDataObject(Of DataSet))
                    ' Loads the stored configuration and statistics tables for the current user's
                    ' GUID, so FindByGUID can match existing rows.
                    Dim doc As New DataObjectCommand("FillConfigurazione", clUtente.CurrentUser.UserGUID, {"UtenteConfigurazione", "Statistiche"})
                    doo.Fill(ds, doc)
                    For Each drDataRow In drDataRows
                        ' DirectCast needs the GUID column to hold a real Guid; a DBNull or a
                        ' string throws, and the catch block turns that into a False return.
                        Dim rowGuid As Guid = DirectCast(drDataRow("GUID"), Guid)
                        Dim dr As cemfuDataSet.UtenteConfigurazioneRow = ds.UtenteConfigurazione.FindByGUID(rowGuid)
                        ' A row that is not in the database yet is created with all fields copied.
                        ' Null ID, Dato and Valore stay null through the typed Set...Null methods.
                        If dr Is Nothing Then
                            dr = ds.UtenteConfigurazione.NewUtenteConfigurazioneRow
                            dr.GUID = drDataRow("GUID")
                            ' A new row always gets the current user as owner, whatever the
                            ' exported row contains.
                            dr.GUIDP_Utente = clUtente.CurrentUser.UserGUID
                            If Not drDataRow.IsNull("ID") Then
                                dr.ID = CInt(drDataRow("ID"))
                            Else
                                dr.SetIDNull()
                            End If
                            If Not drDataRow.IsNull("Dato") Then
                                dr.Dato = CStr(drDataRow("Dato"))
                            Else
                                dr.SetDatoNull()
                            End If
                            If Not drDataRow.IsNull("Valore") Then
                                dr.Valore = CStr(drDataRow("Valore"))
                            Else
                                dr.SetValoreNull()
                            End If
                            ds.UtenteConfigurazione.AddUtenteConfigurazioneRow(dr)
                        Else
                            ' For a row that already exists, only Valore is overwritten; ID and
                            ' Dato keep their stored values.
                            If drDataRow.IsNull("Valore") Then
                                dr.SetValoreNull()
                            Else
                                dr.Valore = drDataRow("Valore").ToString()
                            End If
                        End If
                    Next
                    ' The update uses the same user GUID and table list as the fill, so rows are
                    ' written back to the tables they were read from.
                    doc = New DataObjectCommand("UpdateConfigurazione", clUtente.CurrentUser.UserGUID, {"UtenteConfigurazione", "Statistiche"})
                    doo.Update(ds, doc)
                    bRet = True
                Else
                    ' Having nothing to export counts as a successful save.
                    bRet = True
                End If
            Catch ex As Exception
                bRet = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return bRet
        End Function

        ''' <summary>
        ''' Saves the current user's configuration and, when sName is given, the window session
        ''' under that name.
        ''' </summary>
        Private Function priSaveUserSessionAndConfiguration(ByVal sName As String) As Boolean
            Dim bRet As Boolean = False
            Try
                ' Sets the default exception callback before Init, so exceptions raised inside
                ' UserMan are cancelled by UserMan_DefaultExceptionThrown.
                Me.cUserMan.ExceptionThrownDelegate = Me.deleDefaultExceptionThrown
                ' If Init fails, nothing is saved and the method returns False.
                Dim bInit = Me.cUserMan.Init
                If bInit Then
                    'Aggiornati  i valori di configurazione sul database
                    bRet = Me.cUserMan.SaveUserConfigurationToDataBase(clUtente.CurrentUser)
                    'Salva sessione
                    If Not String.IsNullOrEmpty(sName) Then
                        ' Combining with And means that if either the configuration save or the
                        ' session save fails, the method returns False. For example, config True
                        ' and session False gives False.
                        bRet = Me.cUserMan.SaveUserSessionToDatabase(clUtente.CurrentUser, sName, FormManager.FormManager.Current.MainDisplaySession) And bRet
                    End If
                End If
            Catch ex As Exception
                bRet = False
                ' The exception goes to the event manager, so a caller can then show it with
                ' EventMan.Display.
                BaseApp.Current.EventMan.Generate(ex)
            End Try
            Return bRet
        End Function

        ''' <summary>
        ''' Decides whether the current user may perform authorization iIDAuthorization, asking
        ''' another user as a last resort.
        ''' </summary>
        Private Function priCheckUserAuthorization(ByVal iIDAuthorization As Integer) As Boolean
            Dim bRet As Boolean = False
            Dim clAut As clAutorizzazioneUtente
            ' Looks the ID up in the library of system authorizations.
            clAut = clUtente.LibreriaAutorizzazioni(iIDAuthorization)
            ' clAut Is Nothing perchè l'id di autorizzazione non è quello di una autorizzazione di sistema
            bRet = clAut Is Nothing
            If Not bRet Then
                Dim clAutUtente As clAutorizzazioneUtente = clUtente.CurrentUser.Autorizzazioni(iIDAuthorization)
                If clAutUtente IsNot Nothing Then
                    ' A Tutto value grants the right. NonApplicato also grants it, but only when
                    ' the current user is the Admin GUID.
                    If clAutUtente.Valore = enValoreAutorizzazione.Tutto Then
                        ' L'utente corrente ha tutte le autorizzazioni
                        bRet = True
                    ElseIf (clAutUtente.Valore = enValoreAutorizzazione.NonApplicato) AndAlso (clUtente.CurrentUser.UserGUID = BaseApp.Current.GlobalGUID("Admin")) Then
                        bRet = True
                    End If
                End If
            End If
            If Not bRet Then
                ' Still denied: another user is asked for an elevated authorization. A result at
                ' or above Consenti grants it; for example, Nega or NonApplicato does not.
                bRet = clUtente.CurrentUser.GetAuthorizationFromAnotherUser(iIDAuthorization, clAut, clUtente.CurrentUser.ToString()) >= enAutorizzazioneElevata.Consenti
            End If
            Return bRet
        End Function

        ''' <summary>
        ''' Handles an elevation request answered by the user itself: the password is re-entered in
        ''' a credentials dialog with the user name locked.
        ''' </summary>
        Private Sub CurrentUser_RequestCurrentUserAuthorization(
                    ByVal sender As clUtente, ByVal e As RequestUserAuthorizationCancelEventArgs)
            Dim frm As frmGenericCredentials = Nothing
            Try
                frm = New frmGenericCredentials()
                ' The "CI" field is used as the display name, with an empty string when it is
                ' missing.
                Dim UserDS As String = CStr(sender.Campi("CI", String.Empty))
                frm.Prompt = BaseApp.GetString("Inserisci la password di accesso dell'utente:")
                frm.UserName = UserDS
                frm.UserNameReadOnly = True
                If frm.ShowDialog() = DialogResult.OK Then
                    Dim bLogin As Boolean = False
                    Dim sPassword As String = frm.Password
                    ' An empty PasswordNULL field means the account has a password and the typed
                    ' one is checked. Otherwise login succeeds only when the typed password is
                    ' empty and the parameterless Login returns True; And evaluates both sides.
                    If String.IsNullOrEmpty(CStr(sender.Campi("PasswordNULL", String.Empty))) Then
                        bLogin = sender.Login(sPassword)
                    Else
                        bLogin = String.IsNullOrEmpty(sPassword) And sender.Login()
                    End If
                    If bLogin Then
                        ' Event 9615 carries the requested authorization and the user name. If it
                        ' cannot be generated, the request is cancelled.
                        If BaseApp.Current.EventMan.Generate(9615, e.RequiredAuthorization, UserDS) Then
                            ' Non è la normale autentificazione
                            Dim res As enMsgBoxResult = BaseApp.Current.EventMan.Display()
                            ' The dialog answer chooses how long the grant lasts: Abort gives
                            ' NonApplicato, Retry gives ConsentiUnaVolta, Ignore gives Consenti,
                            ' and any other answer cancels.
                            Select Case res
                                Case enMsgBoxResult.Abort
                                    e.UserFeedBack = enAutorizzazioneElevata.NonApplicato
                                Case enMsgBoxResult.Retry
                                    e.UserFeedBack = enAutorizzazioneElevata.ConsentiUnaVolta
                                Case enMsgBoxResult.Ignore
                                    e.UserFeedBack = enAutorizzazioneElevata.Consenti
                                Case Else
                                    e.Cancel = True
                            End Select
                        Else
                            e.Cancel = True
                        End If
                    Else
                        ' A failed login shows event 9601 for that user when it can be generated,
                        ' and always cancels.
                        If BaseApp.Current.EventMan.Generate(9601, UserDS) Then
                            BaseApp.Current.EventMan.Display()
                        End If
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If
            Catch ex As Exception
                e.Cancel = True
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Every cancelled path, including a closed dialog and exceptions, ends with
                ' UserFeedBack set to Nega, so the caller never sees a partial grant.
                If e.Cancel Then
                    e.UserFeedBack = enAutorizzazioneElevata.Nega
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Handles an elevation request answered by a different user, who logs in through UserMan;
        ''' the authorizing user is returned in e.UserAuthorizing.
        ''' </summary>
        Private Sub CurrentUser_RequestAnotherUserAuthorization(
                    ByVal sender As clUtente, ByVal e As RequestUserAuthorizationCancelEventArgs)

            Try
                ' The delegates below are assigned before Init and Login so they are active when
                ' UserMan shows the login form and loads authorizations.
                Me.cUserMan.ExceptionThrownDelegate = Me.deleDefaultExceptionThrown
                ' Mostra il form di login anche quando è disponibile la funzione tocca e vai...
                cUserMan.ShowingLoginFormDelegate = Sub(usersender As UserMan, args As EventArgs(Of Form))
                                                        If (args.Value IsNot Nothing) AndAlso (TypeOf args.Value Is frmLogin) Then
                                                            Dim f As frmLogin = DirectCast(args.Value, frmLogin)
                                                            f.IsReLogin = True
                                                            ' The login list is filtered to exclude the current
                                                            ' user's GUID, so a different account must
                                                            ' authorize. For a GUID g the filter is " GUID <>
                                                            ' 'g' ".
                                                            f.Filter = String.Format(" GUID <> '{0}' ", clUtente.CurrentUser.UserGUID.ToString())
                                                        End If
                                                    End Sub
                cUserMan.UserAuthorizationsLoadedDelegate = Sub(usersender As UserMan, args As CancelEventArgs(Of clUtente))
                                                                ' When the incoming user has a lower Ruolo than the
                                                                ' current user and MDI windows are open, event 139
                                                                ' asks to close them. Answering Yes closes them all.
                                                                If args.Value.Ruolo < clUtente.CurrentUser.Ruolo Then
                                                                    If MdiChildren.Length > 0 Then
                                                                        If BaseApp.Current.EventMan.Generate(139) Then
                                                                            If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                                                                                For Each itm In MdiChildren
                                                                                    itm.Close()
                                                                                Next
                                                                            End If
                                                                        End If
                                                                    End If
                                                                    ' Loading is cancelled while any MDI child is still
                                                                    ' open, whether the question was declined or a
                                                                    ' window refused to close.
                                                                    args.Cancel = (MdiChildren.Length > 0)
                                                                End If
                                                            End Sub


                ' Three steps in order: Init, then Sync, then Login. If any step fails the request
                ' is cancelled, and a pending event is displayed when LastError is greater than 0.
                Dim bInit = Me.cUserMan.Init
                If bInit Then
                    If Me.cUserMan.Sync Then
                        ' Login fills e.UserAuthorizing with the user who signed in; a Nothing
                        ' result is treated as a cancel just below.
                        If Me.cUserMan.Login(e.UserAuthorizing) Then
                            If e.UserAuthorizing IsNot Nothing Then
                                Dim sOldUserDS As String = CStr(e.UserAuthorizing.Campi("CI", String.Empty))
                                Dim sUserDS As String = CStr(sender.Campi("CI", String.Empty))
                                ' Event 9616 names the requested authorization, the authorizing
                                ' user and the requesting user. The answer maps to the grant
                                ' exactly as in CurrentUser_RequestCurrentUserAuthorization.
                                If BaseApp.Current.EventMan.Generate(9616, e.RequiredAuthorization, sOldUserDS, sUserDS) Then
                                    ' Non è la normale autentificazione
                                    Dim res As enMsgBoxResult = BaseApp.Current.EventMan.Display()
                                    Select Case res
                                        Case enMsgBoxResult.Abort
                                            e.UserFeedBack = enAutorizzazioneElevata.NonApplicato
                                        Case enMsgBoxResult.Retry
                                            e.UserFeedBack = enAutorizzazioneElevata.ConsentiUnaVolta
                                        Case enMsgBoxResult.Ignore
                                            e.UserFeedBack = enAutorizzazioneElevata.Consenti
                                        Case Else
                                            e.Cancel = True
                                    End Select
                                Else
                                    e.Cancel = True
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Else
                            e.Cancel = True
                            If Me.cUserMan.LastError > 0 Then
                                BaseApp.Current.EventMan.Display()
                            End If
                        End If
                    Else
                        e.Cancel = True
                        If Me.cUserMan.LastError > 0 Then
                            BaseApp.Current.EventMan.Display()
                        End If
                    End If
                Else
                    e.Cancel = True
                    If Me.cUserMan.LastError > 0 Then
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            Catch ex As Exception
                e.Cancel = True
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' On any cancel, the authorizing user is cleared as well as the feedback, so a
                ' denied request never returns a signed-in user.
                If e.Cancel Then
                    e.UserFeedBack = enAutorizzazioneElevata.Nega
                    e.UserAuthorizing = Nothing
                End If
            End Try
        End Sub

        ''' <summary>
        ''' A logout used to change user needs authorization 9617; if it is missing, the logout is
        ''' cancelled.
        ''' </summary>
        Private Sub CurrentUser_BeforeLogout_ChangeUser(ByVal sender As Object, ByVal e As CancelEventArgs)
            If Not Me.priCheckUserAuthorization(9617) Then
                ' Annullo l'operazione del logout... 
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' After logout, saves the outgoing user's data, lets another user log in, and makes that
        ''' user current, rebuilding the window layout for the new rights.
        ''' </summary>
        Private Sub CurrentUser_AfterLogout_ChangeUser(ByVal sender As Object, ByVal e As CancelEventArgs)
            Try
                ' Salva sul database la configurazione e la sessione
                Me.cUserMan.ExceptionThrownDelegate = Me.deleDefaultExceptionThrown
                ' Same re-login filter and role check as in
                ' CurrentUser_RequestAnotherUserAuthorization, so the outgoing user cannot simply
                ' log back in through this form.
                cUserMan.ShowingLoginFormDelegate =
                            Sub(usersender As UserMan, args As EventArgs(Of Form))
                                If (args.Value IsNot Nothing) AndAlso (TypeOf args.Value Is frmLogin) Then
                                    Dim f As frmLogin = DirectCast(args.Value, frmLogin)
                                    f.IsReLogin = True
                                    f.Filter = String.Format(" GUID <> '{0}' ", clUtente.CurrentUser.UserGUID.ToString())
                                End If
                            End Sub
                cUserMan.UserAuthorizationsLoadedDelegate =
                            Sub(usersender As UserMan, args As CancelEventArgs(Of clUtente))
                                If args.Value.Ruolo < clUtente.CurrentUser.Ruolo Then
                                    If MdiChildren.Length > 0 Then
                                        If BaseApp.Current.EventMan.Generate(139) Then
                                            If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                                                For Each itm In MdiChildren
                                                    itm.Close()
                                                Next
                                            End If
                                        End If
                                    End If
                                    args.Cancel = (MdiChildren.Length > 0)
                                End If
                            End Sub
                ' The loaded configuration is passed to the application's
                ' UserMan_ConfigurationLoaded handler.
                cUserMan.UserConfigurationLoadedDelegate = AddressOf BaseApp(Of CEMApp).Current.UserMan_ConfigurationLoaded

                Dim bInit = Me.cUserMan.Init
                If bInit Then
                    'Aggiornati  i valori di configurazione sul database
                    Me.cUserMan.SaveUserConfigurationToDataBase(clUtente.CurrentUser)
                    ' Salva (con un'altra utenza?) la sessione
                    If BaseApp.Current.EventMan.DBVersion >= 45 Then
                        Me.cUserMan.SaveUserSessionToDatabase(clUtente.CurrentUser, System.Environment.MachineName, FormManager.FormManager.Current.MainDisplaySession)
                    End If
                    If Me.cUserMan.Sync Then
                        'Autentifica ma con UserMan di utente NON corrente!
                        Dim clRealCurrentUser As clUtente = Nothing
                        If Me.cUserMan.Login(clRealCurrentUser) Then
                            frmLoadingWaitWin.ShowWaitWin()

                            ' Handlers are removed from the old user before the swap and added to
                            ' the new one afterwards. This way the outgoing user raises no more
                            ' events here, and the new user has exactly one subscription to each.
                            RemoveHandler clUtente.CurrentUser.RequestCurrentUserAuthorization,
                                AddressOf CurrentUser_RequestCurrentUserAuthorization
                            RemoveHandler clUtente.CurrentUser.RequestAnotherUserAuthorization,
                                          AddressOf CurrentUser_RequestAnotherUserAuthorization
                            RemoveHandler clUtente.CurrentUser.BeforeLogout, AddressOf Me.CurrentUser_BeforeLogout_ChangeUser
                            RemoveHandler clUtente.CurrentUser.AfterLogout, AddressOf Me.CurrentUser_AfterLogout_ChangeUser

                            clUtente.CurrentUser = clRealCurrentUser

                            AddHandler clUtente.CurrentUser.RequestCurrentUserAuthorization,
                                AddressOf CurrentUser_RequestCurrentUserAuthorization
                            AddHandler clUtente.CurrentUser.RequestAnotherUserAuthorization,
                                        AddressOf CurrentUser_RequestAnotherUserAuthorization
                            AddHandler clUtente.CurrentUser.BeforeLogout, AddressOf Me.CurrentUser_BeforeLogout_ChangeUser
                            AddHandler clUtente.CurrentUser.AfterLogout, AddressOf Me.CurrentUser_AfterLogout_ChangeUser

                            ' Salvo l'ultimo nome utente che ha fatto il login.
                            My.Settings.UtenteDS = CStr(clUtente.CurrentUser.Campi("CI", String.Empty))
                            My.Settings.UtenteGUID = clUtente.CurrentUser.UserGUID
                            Me.panUtente.Text = My.Settings.UtenteDS
                            ' Only the Admin GUID gets the constant text offering to authorize
                            ' anyway on authorization requests.
                            If clUtente.CurrentUser.UserGUID = BaseApp.Current.GlobalGUID("Admin") Then
                                BaseApp.Current.EventMan.Constants("User.AuthorizationRequest") = BaseApp.GetString("Fai click qui per autorizzare comunque...")
                            End If
                            ' Event 9610 records the login under the new display name.
                            BaseApp.Current.EventMan.Generate(9610, My.Settings.UtenteDS)

                            ' Salvo lo stato dell'utente all'interno del DB (imposto isLogged e LoginDate).
                            If Not Me.cUserMan.SaveUserToDataBase(clRealCurrentUser) Then
                                frmLoadingWaitWin.CloseForm()
                                BaseApp.Current.EventMan.Display()
                            End If

                            'Chiusura delle finestre se necessario
                            For Each frmWin As Form In Me.MdiChildren
                                ' Windows the new user may not open are closed. The wait window is
                                ' closed first, so any prompt raised while closing stays visible.
                                If Not FormManager.FormManager.Current.CheckAuthorization(frmWin) Then
                                    frmLoadingWaitWin.CloseForm()
                                    If (frmWin IsNot Nothing) Then
                                        frmWin.Close()
                                    End If
                                End If
                            Next
                            ' The dock panel is reset and then rebuilt for the new user, in that
                            ' order.
                            FormManager.FormManager.Current.OnResetDockPanel()
                            FormManager.FormManager.Current.Init(Me.cDockPanel)
                            frmLoadingWaitWin.CloseForm()
                        Else
                            If Me.cUserMan.LastError > 0 Then
                                BaseApp.Current.EventMan.Display()
                            End If
                        End If
                    Else
                        If Me.cUserMan.LastError > 0 Then
                            BaseApp.Current.EventMan.Display()
                        End If
                    End If
                Else
                    If Me.cUserMan.LastError > 0 Then
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            Catch ex As Exception
                ' Cancel is set only on an exception; a failed Init, Sync or Login just displays
                ' the pending event and leaves the logout in place.
                e.Cancel = True
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Plain logout: saves configuration and, for database version 45 or higher, the session
        ''' under the computer name.
        ''' </summary>
        Private Sub CurrentUser_AfterLogout(ByVal sender As Object, ByVal e As CancelEventArgs)
            Try
                ' Salva sul database la configurazione e la sessione
                Me.cUserMan.ExceptionThrownDelegate = Me.deleDefaultExceptionThrown
                Dim bInit = Me.cUserMan.Init
                If bInit Then
                    'Aggiornati  i valori di configurazione sul database
                    Me.cUserMan.SaveUserConfigurationToDataBase(clUtente.CurrentUser)
                    ' Salva la sessione
                    If BaseApp.Current.EventMan.DBVersion >= 45 Then
                        Me.cUserMan.SaveUserSessionToDatabase(clUtente.CurrentUser, System.Environment.MachineName, FormManager.FormManager.Current.MainDisplaySession)
                    End If
                End If
            Catch ex As Exception
                e.Cancel = True
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Runs in Finally, so the handler is removed even after an error and fires for
                ' only one logout.
                RemoveHandler clUtente.CurrentUser.AfterLogout, AddressOf CurrentUser_AfterLogout
            End Try
        End Sub

#Region "cUserMan"

        ''' <summary>
        ''' Every exception reported by UserMan is marked cancelled; failures are then reported
        ''' through Init, Login or LastError results.
        ''' </summary>
        Private Sub UserMan_DefaultExceptionThrown(ByVal sender As UserMan, ByVal args As CancelEventArgs(Of Exception))
            args.Cancel = True
        End Sub

#End Region 'cUserMan

        ''' <summary>
        ''' Shows the role icon of a logged-in user. For Ruolo 3 the key is "Up003ZZZ"; if that key
        ''' is missing from the 16x16 library, the image stays unchanged.
        ''' </summary>
        Private Sub panUtente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                If clUtente.CurrentUser.IsLogged Then
                    Dim sImgKey As String = String.Concat("Up", CInt(clUtente.CurrentUser.Ruolo).ToString("000"), "ZZZ")
                    If (absIconManager.Current.Library(enIconSize.Size16x16).Images.ContainsKey(sImgKey)) Then
                        Me.panUtente.Image = absIconManager.Current.Library(enIconSize.Size16x16).Images(sImgKey)
                    End If
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        Private Sub mnuUserRelogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' Returns to home only if the logout completed; a logout cancelled by BeforeLogout
            ' leaves the screen as it is.
            If clUtente.CurrentUser.Logout() Then
                Me.GoHome()
            End If
        End Sub

        Private Sub mnuUserProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' Opens the "Utente" form for the current user's own GUID.
            Dim args As New OpenProFormConsumerEventArgs("Utente", clUtente.CurrentUser.UserGUID)
            FormManager.FormManager.Current.Open(args)
        End Sub

        ''' <summary>
        ''' Updates the restore menu item each time the Window menu opens, so it reflects the
        ''' session stored for this computer.
        ''' </summary>
        Private Sub mnuWindow_DropDownOpening(sender As System.Object, e As System.EventArgs)
            Try
                Dim sRestoreFromThisComputer As String = Environment.MachineName
                Dim sPW As String = clUtente.CurrentUser.GetLastRestoredSession()
                Dim sesmanp As SesManPersistor
                ' When a session has already been restored, the last session is not offered again
                ' and the item is disabled.
                If Not String.IsNullOrEmpty(sPW) Then
                    sesmanp = Nothing
                Else
                    sesmanp = clUtente.CurrentUser.GetSession(sRestoreFromThisComputer)
                End If
                ' A session with 0 restorable windows counts as missing. For example, 1 window
                ' shows "1 finestra" and 3 show "3 finestre", followed by the lowercased store
                ' date.
                If (sesmanp IsNot Nothing) AndAlso sesmanp.RestorableContentsCount <> 0 Then
                    Dim sNote As String = BaseApp.GetStringFormat(If(sesmanp.RestorableContentsCount = 1, "'{0}', {1} finestra, {2}", "'{0}', {1} finestre, {2}"),
                                                                  sRestoreFromThisComputer, sesmanp.RestorableContentsCount.ToString(),
                                                                  TimeUtils.DateDS(sesmanp.LastStore, True).ToLowerInvariant())
                    Me.mnuWindowLastSession.Text = BaseApp.GetStringFormat("Ricarica sessione di lavoro &precedente ({0})", sNote)
                    Me.mnuWindowLastSession.Enabled = True
                Else
                    ' When no session is available, the item shows the localized "N.D." text and
                    ' is disabled.
                    Me.mnuWindowLastSession.Text = BaseApp.GetStringFormat("Ricarica sessione di lavoro &precedente ({0})", BaseApp.GetString("N.D."))
                    Me.mnuWindowLastSession.Enabled = False
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub mnuWindowLastSession_Click(sender As System.Object, e As System.EventArgs)
            ' Restores the session stored under this computer's name; on failure, the pending
            ' event is displayed.
            If Not FormManager.FormManager(Of WinManager).Current.RestorePreviousUserSession(Environment.MachineName) Then
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        Private Sub mnuWindowStoreCurrentSession_Click(sender As System.Object, e As System.EventArgs)
            ' The computer name is the session key, matching the name used by the logout saves and
            ' the restore menu.
            Dim sessionName As String = Environment.MachineName
            frmLoadingWaitWin.ShowWaitWin(BaseApp.GetString("Salvataggio sessione"),
                                          BaseApp.GetStringFormat("Attendere il salvataggio della sessione del computer '{0}' per l'utente '{1}'...",
                                                                  sessionName, clUtente.CurrentUser.Campi("CI").ToString()), cmbase.sessions64)
            ' On failure, the wait window is closed before the event is displayed so the message
            ' is visible.
            If Not Me.priSaveUserSessionAndConfiguration(sessionName) Then
                frmLoadingWaitWin.CloseForm()
                BaseApp.Current.EventMan.Display()
            End If
            frmLoadingWaitWin.CloseForm()
        End Sub

    End Class
End Namespace
