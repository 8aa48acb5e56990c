' Moved here from mdiMain.vb: a handler of another version of mdiMain, which nothing hooks; it is
' written on an older UserMan (events ShowingLoginForm and UserLoaded, WorkingUser, a cUserMan field),
' where mdiMain.LogAndUsers's priCheckUserAuthorization now checks. This file stays out of the build (see the .vbproj).
Namespace Global.Jallavik.Macchine.App


Partial Public Class mdiMain

#Region " Shared Events Handlers (other version) "

    ''' <summary>
    ''' Verify if current user has required authorization. If not, a <c>CancelEventArgs.Cancel = TRUE</c>
    ''' is returned, so to terminate the operations.
    ''' </summary>
    Private Sub hdlCheckUserAuthorization(ByVal sender As Jallavik.Macchine.Core.Users.UserMan,
                                          ByVal e As Jallavik.Framework.Users.Events.RequestUserAuthorizationCancelEventArgs)

        'Add the last logged user to the Filterin application for
        'live feedback in usercontrol
        Dim uLast As clUtente = mdiMain.UserMan.WorkingUser

        AddHandler sender.ShowingLoginForm, _
                   Sub(senderdele As Jallavik.Macchine.Core.Users.UserMan,
                       edele As Jallavik.Framework.EventArgs(Of Form))
                       If TypeOf edele.Value Is Jallavik.Macchine.Core.Users.frmLogin Then
                           Dim frmLogin As Jallavik.Macchine.Core.Users.frmLogin = CType(edele.Value, Jallavik.Macchine.Core.Users.frmLogin)
                           frmLogin.IsReLogin = True
                           ' The filter drops the user captured before the form opened, so
                           ' re-login must pick a different account.
                           frmLogin.Filter = String.Format(" GUID <> '{0}' ", uLast.UserGUID.ToString)
                       End If
                   End Sub

        AddHandler sender.UserLoaded, _
                   Sub(senderdele As Jallavik.Macchine.Core.Users.UserMan,
                       edele As Jallavik.Framework.CancelEventArgs(Of Jallavik.Framework.Users.clUtente))
                       Dim autUser As clAutorizzazioneUtente

                       If edele.Value IsNot Nothing Then
                           ' The permission is looked up by the ID of the required authorization.
                           ' A user without that entry gets Nothing and is refused below.
                           autUser = edele.Value.Autorizzazioni(e.RequiredAuthorization.ID)
                           If autUser IsNot Nothing Then
                               'Status (then permission: user can be a tester than temporary be granted some abilities)
                               If autUser.Valore = enValoreAutorizzazione.Concessa Then
                                   ' Concessa is refused for every user except the global Admin
                                   ' GUID. For Admin, Cancel keeps the value the event supplied.
                                   If edele.Value.UserGUID <> BaseApp.Current.GlobalGUID("Admin") Then
                                       edele.Cancel = True 'Refuses user auth
                                   Else
                                       'For ADMIN, Refers to a "Read" value in order to solve
                                       'asymmetria in the users authorization table, returning CONCESSA
                                       'when MASTERREADONLY is READ.
                                       autUser.Valore = enValoreAutorizzazione.MasterReadOnly
                                   End If
                               ElseIf autUser.Valore = enValoreAutorizzazione.MasterReadOnly Then
                                   ' MasterReadOnly is the only value accepted explicitly.
                                   edele.Cancel = False 'Accepts user auth (and renounce to the ability)
                               Else 'autUser.Valore = enValoreAutorizzazione.Denied
                                   edele.Cancel = True 'Refuses user auth
                               End If
                           Else
                               edele.Cancel = True 'Unknown auth is NOT allowed (by default)
                           End If
                       Else
                           edele.Cancel = True 'Required auth is DENIED
                       End If

                       If edele.Cancel Then
                           ' If there is no user, or the CI field is missing, the message uses the
                           ' localized unknown text.
                           Dim sCI As String = CStr(If(edele.Value Is Nothing, BaseApp.GetString("<sconosciuto>"), edele.Value.Campi("CI", BaseApp.GetString("<sconosciuto>"))))

                           ' LastError is set only when event 9614 is actually generated.
                           If BaseApp.Current.EventMan.Generate(9614, e.RequiredAuthorization, sCI) Then cUserMan.LastError = 9614
                       End If
                   End Sub
    End Sub

#End Region


End Class

End Namespace
