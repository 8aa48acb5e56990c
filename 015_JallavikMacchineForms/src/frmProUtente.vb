' Edits one user record in a property form: the "Utente" table of a cemfuDataSet is bound through
' the base form's factory, and the loaded row is wrapped in a clUtente kept as CurrentUser. The
' base form raises events that drive the flow. After a new item or a sync, the row becomes
' CurrentUser and is handed to the authorization grid grdAut. Before an update, configuration rows
' and changed authorizations are written back into the dataset, and every sync and update command
' carries both child tables. Edits made outside bound controls (role, state, password, avatar,
' authorizations) set sLastParseField and objLastParseValue, then call OnChangedFieldValue to
' notify the base form. The avatar is stored as Base64 PNG text under the "CEM419.Utente.Logo"
' configuration key, where the literal "FORBIDDEN" marks avatar management as locked instead.
Imports System.IO
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.LDAP
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Users
Imports Jallavik.Macchine.Core.Users
Imports Jallavik.Macchine.Datasets
''' <summary>
''' The fields below are filled in three places: the constructor creates grdAut and builds the state
''' and privilege menus, proInit creates cUserMan, and the new-item and sync handlers assign
''' cCurrentUser.
''' </summary>
<CALVIVANWindow("Utente.pro", False)> _
Public Class frmProUtente
    Inherits Core.WinManager.Forms.frmPro

#Region " Variables "
    ''' <summary>
    ''' Created in proInit only when base initialization succeeds; it loads the user from the row in
    ''' eAfterSync and saves authorizations in eBeforeUpdate. Each of those swaps its
    ''' ExceptionThrownDelegate.
    ''' </summary>
    Private cUserMan As UserMan
    ''' <summary>
    ''' Built the first time the authorization tab is selected and reused afterwards; it maps
    ''' authorization area keys to localized labels for grdAut.Init.
    ''' </summary>
    Private dicAutLocalisationStrings As Dictionary(Of String, String)
    ''' <summary>
    ''' Created in code rather than by the designer, and only outside design mode, so its events are
    ''' attached with AddHandler in the constructor.
    ''' </summary>
    Private grdAut As Framework.UI.Users.ucAutorizzazioni
    ''' <summary>
    ''' Cache for AutorizzazioneMinimaRichiesta; once set on first read it is never recomputed, even
    ''' if isNew changes later.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente
    Private cCurrentUser As clUtente
    ''' <summary>
    ''' "*" is a sentinel for "not resolved yet"; CurrentLDAPProfile replaces it once with a profile
    ''' CI or an empty string, so the configuration is read only once per form.
    ''' </summary>
    Private sCurrentLDAPProfile As String = "*"
#End Region

#Region " Proprietà di base "
    ''' <summary>
    ''' ConsumerDataSource is set before the base call so base initialization already works with a
    ''' cemfuDataSet. UserMan is then initialized with that same dataset instance and the factory,
    ''' and the dataset is assigned back afterwards.
    ''' </summary>
    Protected Overrides Function proInit() As Boolean
        ConsumerDataSource = New cemfuDataSet()
        Dim bRes As Boolean = MyBase.proInit
        If bRes Then
            cUserMan = New UserMan()
            Dim dsUtente As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
            cUserMan.Init(dsUtente, factory)
            ConsumerDataSource = dsUtente
        End If
        Return bRes
    End Function
    ''' <summary>
    ''' Together with FactoryDataPath (the application directory), this names the data factory
    ''' configuration the base form uses.
    ''' </summary>
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property
    ''' <summary>
    ''' Reads the text box rather than the base value, so titles and messages show the identifier as
    ''' currently typed, even before it is saved.
    ''' </summary>
    Public Overrides Property CI() As String
        Get
            Return txtCI.Text
        End Get
        Protected Set(ByVal value As String)
            MyBase.CI = value
        End Set
    End Property
    ''' <summary>
    ''' Existing records get the CI appended to the localized label, e.g. "Proprietà dell'utente"
    ''' plus " " plus the CI; new records show the label only.
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTitolo As String = BaseApp.GetString("Proprietà dell'utente")
        If isNew = False Then sTitolo &= " " & CI
        Me.Text = sTitolo
    End Sub
    ''' <summary>
    ''' Main table name, also passed to ValidateField in eValidateFieldValue to identify the field
    ''' being validated.
    ''' </summary>
    Protected Overrides ReadOnly Property DataMemberTable() As String
        Get
            Return "Utente"
        End Get
    End Property
#End Region

#Region " Messages "
    ''' <summary>
    ''' Each message override returns EventMan.Generate for a fixed event ID, passing the CI or the
    ''' details as arguments.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(9650, CI)
    End Function
    Protected Overrides Function proERRValidation(ByVal sDettagli As String) As Boolean
        Return BaseApp.Current.EventMan.Generate(9660, sDettagli)
    End Function
    ''' <summary>
    ''' Three outcomes: a null exception raises 9645 with the CI only, a DBConcurrencyException
    ''' raises 9647, and any other exception raises 9646. eBeforeUpdate also routes UserMan
    ''' exceptions here and cancels the update when this returns False.
    ''' </summary>
    Protected Overrides Function proERRUpdateItem(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(9645, CI)
        Else
            If TypeOf (ex) Is System.Data.DBConcurrencyException Then
                Return BaseApp.Current.EventMan.Generate(9647, ex, CI)
            Else
                Return BaseApp.Current.EventMan.Generate(9646, ex, CI)
            End If
        End If
    End Function
#End Region

    ''' <summary>
    ''' New records require library entry 9675 and existing ones entry 9605; if the library has no
    ''' such entry, the base requirement is used. The result is cached in cAutMin.
    ''' </summary>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            If cAutMin Is Nothing Then
                If isNew Then
                    cAutMin = clUtente.LibreriaAutorizzazioni(9675)
                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(9605)
                End If
                If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If
            Return cAutMin
        End Get
    End Property
    ''' <summary>
    ''' Asks for another user's authorization using the ID that was actually chosen: the
    ''' existing-record case also passes the CI being edited, and the new-record case does not. Any
    ''' other ID, such as the base fallback, defers to the base.
    ''' </summary>
    Public Overrides Function GeneraMostraErrore() As enAutorizzazioneElevata
        Select Case AutorizzazioneMinimaRichiesta.ID
            Case 9605
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(9605, AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString, CI)
            Case 9675
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(9675, AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString)
            Case Else
                Return MyBase.GeneraMostraErrore()
        End Select
    End Function
    ''' <summary>
    ''' When the current authorization ID is 9654, a user may edit only their own record. For their
    ''' own record, the base enables controls, then CI, role and state are locked, password stays
    ''' available, and avatar opening depends on the logo key. For anyone else's record, everything
    ''' is disabled. With any other ID, every button follows EnableControls, and avatar buttons also
    ''' require the logo key not to be "FORBIDDEN".
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        ' This is read from the system user, not the edited user, so the "FORBIDDEN" check here is
        ' system-wide.
        Dim sLicenceLogo As String = clUtente.SystemUser.Configurazione("CEM419.Utente.Logo")
        If AutorizzazioneUtente.ID = 9654 Then
            If GUID = clUtente.CurrentUser.UserGUID Then
                MyBase.AbilitaControlli()
                txtCI.ReadOnly = True
                buPrivilegio.Enabled = False
                buStato.Enabled = False
                buPassword.Enabled = True
                buOpenAvatar.Enabled = sLicenceLogo <> "FORBIDDEN"
                buLockAvatar.Enabled = False
            Else
                EnableControls = False
                buPassword.Enabled = False
                buOpenAvatar.Enabled = False
                buLockAvatar.Enabled = False
                buPrivilegio.Enabled = False
                buStato.Enabled = False
            End If
        Else
            MyBase.AbilitaControlli()
            buPassword.Enabled = EnableControls
            buOpenAvatar.Enabled = EnableControls And sLicenceLogo <> "FORBIDDEN"
            buLockAvatar.Enabled = EnableControls And sLicenceLogo <> "FORBIDDEN"
            buPrivilegio.Enabled = EnableControls
            buStato.Enabled = EnableControls
        End If
        ' Set after both branches so the authorization button always mirrors the grid's enabled
        ' state.
        buAutUtente.Enabled = grdAut.Enabled
    End Sub

#Region " Proprietà dell'utente "
    ''' <summary>
    ''' The setter calls priChangeIcon, so every assignment refreshes picIco and the captions and
    ''' images of buPrivilegio and buStato.
    ''' </summary>
    Public Property CurrentUser() As clUtente
        Get
            Return cCurrentUser
        End Get
        Set(ByVal value As clUtente)
            cCurrentUser = value
            priChangeIcon()
        End Set
    End Property
    ''' <summary>
    ''' True only when CurrentUser exists and its "SYS" field equals "1". A missing field reads as
    ''' empty, which gives False.
    ''' </summary>
    Public ReadOnly Property IsSystem() As Boolean
        Get
            Dim bRes As Boolean = False
            If CurrentUser IsNot Nothing Then
                bRes = (CurrentUser.Campi("SYS", String.Empty) = "1")
            End If
            Return bRes
        End Get
    End Property
    ''' <summary>
    ''' When the system configuration lists LDAP profiles, the connection manager's current profile
    ''' CI is used; otherwise the result is empty. An empty result is what makes buPassword visible
    ''' in the new-item and sync handlers.
    ''' </summary>
    Public ReadOnly Property CurrentLDAPProfile() As String
        Get
            If sCurrentLDAPProfile = "*" Then
                If Not String.IsNullOrEmpty(clUtente.SystemUser.Configurazione("CEM41C.Utente.LDAP.Profili")) Then
                    sCurrentLDAPProfile = clUtenteLDAP.ConnectionMan.CurrentProfileCI
                Else
                    sCurrentLDAPProfile = String.Empty
                End If
            End If
            Return sCurrentLDAPProfile
        End Get
    End Property
#End Region

#Region " Parsing "
    ''' <summary>
    ''' Decodes Base64 text into an image and returns Nothing for null or empty input. Any decoding
    ''' or image error is logged and also returns Nothing, so callers fall back to the placeholder
    ''' picture.
    ''' </summary>
    Private Function GetAvatar(ByVal sOriginal As String) As Image
        Dim imaOut As Image = Nothing
        Try
            If Not sOriginal Is Nothing AndAlso Not String.IsNullOrEmpty(sOriginal) Then
                Dim data As Byte() = Convert.FromBase64String(sOriginal)
                Using ms As MemoryStream = New MemoryStream(data, False)
                    imaOut = Image.FromStream(ms)
                    ms.Close()
                End Using
            End If
        Catch ex As Exception
            imaOut = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return imaOut
    End Function
    ''' <summary>
    ''' Inverse of GetAvatar: saves the image as PNG into memory and returns its Base64 text. A null
    ''' image or any error gives an empty string, with the error logged.
    ''' </summary>
    Private Function SetAvatar(ByVal imaOriginal As Image) As String
        Dim sOut As String = String.Empty
        Try
            If Not imaOriginal Is Nothing Then
                Using ms As MemoryStream = New MemoryStream()
                    imaOriginal.Save(ms, Imaging.ImageFormat.Png)
                    sOut = Convert.ToBase64String(ms.ToArray())
                    ms.Close()
                End Using
            End If
        Catch ex As Exception
            sOut = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return sOut
    End Function
    ''' <summary>
    ''' Loads the file and resizes it to a fixed white-filled square: 64x64 when both sides are at
    ''' least 64, otherwise 48x48. For example, 200x80 becomes 64x64, while 100x50 becomes 48x48
    ''' because the height is under 64. A failure raises event 9629 with the CI, or the
    ''' "&lt;senzanome&gt;" label when the CI is empty. The Finally block updates the preview in
    ''' every case.
    ''' </summary>
    Private Function SetAvatar(ByVal sFileName As String) As String
        Dim sOut As String = String.Empty
        Dim imaResized As Image = Nothing
        Try
            ' The image loaded from the file is disposed at End Using; only imaResized is handed
            ' to the picture box.
            Using imaOriginal As Image = Image.FromFile(sFileName)
            If Not imaOriginal Is Nothing Then
                Dim cBLOBMan As New Jallavik.Framework.Core.clBLOBMan()
                If imaOriginal.Width >= 64 And imaOriginal.Height >= 64 Then
                    imaResized = cBLOBMan.ResizeFixedSize(imaOriginal, 64, 64, Color.White)
                Else
                    imaResized = cBLOBMan.ResizeFixedSize(imaOriginal, 48, 48, Color.White)
                End If
                If Not imaResized Is Nothing Then
                    sOut = SetAvatar(imaResized)
                End If
            End If
            End Using
        Catch ex As Exception
            sOut = String.Empty
            imaResized = Nothing
            Dim sName As String = CI
            ' An empty CI is replaced by a localized placeholder so the message never shows a
            ' blank name.
            If sName = String.Empty Then sName = BaseApp.GetString("<senzanome>")
            If BaseApp.Current.EventMan.Generate(9629, ex, sName) Then BaseApp.Current.EventMan.Display()
        Finally
            ' Runs on success and failure alike, so picAvatar shows either the resized image or
            ' the standard no-avatar picture.
            If imaResized Is Nothing Then
                picAvatar.Image = My.Resources.noavatars64
            Else
                picAvatar.Image = imaResized
            End If
        End Try
        Return sOut
    End Function
#End Region

#Region " Icona Utente + Privilegio + Stato "
    ''' <summary>
    ''' Builds the icon key from "Up", the role as three digits, and the state. For example, role 1
    ''' with the default state "CRE" gives "Up001CRE"; a system user uses "SYS" in place of the
    ''' state. The icon changes only when the key is found in the 32x32 library.
    ''' </summary>
    Private Sub priChangeIcon()
        If CurrentUser IsNot Nothing Then
            Dim sRuolo As String = (CType(CurrentUser.Ruolo, Byte)).ToString("000")
            Dim sStato As String = If(IsSystem, "SYS", CurrentUser.Campi("Stato", "CRE"))
            Dim sResName As String = String.Concat("Up", sRuolo, sStato)
            Dim imaUp As Image = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size32x32).Images(sResName)
            If Not imaUp Is Nothing Then picIco.BackgroundImage = imaUp
            ' Unknown role or state values fall back to the "000" privilege item and the "CRE"
            ' state item. The menus built in the constructor must contain those two items, because
            ' the lookups below read .Text and .Image directly.
            Dim sKeyP As String = If(buPrivilegio.DropDownItems.ContainsKey(String.Concat("mnuSetPrivilegioTo", sRuolo)), String.Concat("mnuSetPrivilegioTo", sRuolo), "mnuSetPrivilegioTo000")
            Dim sKeyS As String = If(buStato.DropDownItems.ContainsKey(String.Concat("mnuSetStatoTo", sStato)), String.Concat("mnuSetStatoTo", sStato), "mnuSetStatoToCRE")
            buPrivilegio.Text = buPrivilegio.DropDownItems(sKeyP).Text
            buPrivilegio.Image = buPrivilegio.DropDownItems(sKeyP).Image
            buStato.Text = buStato.DropDownItems(sKeyS).Text
            buStato.Image = buStato.DropDownItems(sKeyS).Image
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Merges the rows exported by CurrentUser.EsportaConfigurazione into the UtenteConfigurazione
    ''' table, matching on GUID. Unknown GUIDs become new rows owned by CurrentUser; known GUIDs get
    ''' only their Valore updated. Returns True also when nothing is exported, and False only when
    ''' an exception occurs, which is logged.
    ''' </summary>
    Private Function priBeforeSaveUserSetting() As Boolean
        Dim bUserSettingSaved As Boolean = False
        Try
            Dim aUSDR() As DataRow = CurrentUser.EsportaConfigurazione
            If aUSDR IsNot Nothing AndAlso aUSDR.Length > 0 Then
                With CType(ConsumerDataSource, cemfuDataSet)
                    For Each USDR As DataRow In aUSDR
                        ' Direct cast: each exported row must carry a non-null Guid in its "GUID"
                        ' column, or the catch block ends the merge.
                        Dim guidUS As Guid = CType(USDR("GUID"), Guid)
                        Dim US As cemfuDataSet.UtenteConfigurazioneRow = .UtenteConfigurazione.FindByGUID(guidUS)
                        If US Is Nothing Then
                            US = .UtenteConfigurazione.NewUtenteConfigurazioneRow()
                            US.GUID = CType(If(USDR("GUID"), New Guid()), Guid)
                            US.GUIDP_Utente = CurrentUser.UserGUID
                            ' Each nullable column is copied when present and explicitly set to
                            ' null otherwise, so the new row never keeps a default value.
                            If Not USDR.IsNull("ID") Then
                                US.ID = CType(USDR("ID"), Integer)
                            Else
                                US.SetIDNull()
                            End If
                            If Not USDR.IsNull("Dato") Then
                                US.Dato = CType(USDR("Dato"), String)
                            Else
                                US.SetDatoNull()
                            End If
                            If Not USDR.IsNull("Valore") Then
                                US.Valore = CType(USDR("Valore"), String)
                            Else
                                US.SetValoreNull()
                            End If
                            .UtenteConfigurazione.AddUtenteConfigurazioneRow(US)
                        Else
                            ' For an existing row, ID and Dato are left unchanged; only Valore
                            ' follows the exported row.
                            If USDR.IsNull("Valore") Then
                                US.SetValoreNull()
                            Else
                                US.Valore = USDR("Valore").ToString
                            End If
                        End If
                    Next USDR
                End With
                bUserSettingSaved = True
            Else
                bUserSettingSaved = True
            End If
        Catch ex As Exception
            bUserSettingSaved = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bUserSettingSaved
    End Function

#Region " Factory Consumer "
    ''' <summary>
    ''' Acts only while GUIDP_Societa is still null, so the defaults are applied once per new row:
    ''' the company GUID from the global table, privilege 0 and state "CRE". A clUtente is then
    ''' synced from the listed fields. If the sync fails, the new item is cancelled.
    ''' </summary>
    Private Sub frmProUtente_eAfterNewItem(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterNewItem
        ' Patch per aggiungere codice alla nuova riga
        If e.RowNew.IsNull("GUIDP_Societa") Then
            Dim cU As New clUtente()
            e.RowNew("GUIDP_Societa") = BaseApp.Current.GlobalGUID("Societa")
            e.RowNew("Privilegio") = 0
            e.RowNew("Stato") = "CRE"
            With cU
                If .Sync(e.RowNew, "CI", "Password", "Privilegio", "SYS", "Stato") Then
                    cU.SetAuthorizationDefault()
                    CurrentUser = cU
                    ' Default authorizations are loaded and the grid is marked modified, so
                    ' eBeforeUpdate writes them on the first save even if the operator never opens
                    ' the tab.
                    grdAut.Utente = CurrentUser
                    grdAut.IsModi = True
                    ' On a new record, only the system-wide setting can lock the avatar, because
                    ' the new user has no configuration of its own yet.
                    Dim sLogo As String = clUtente.SystemUser.Configurazione("CEM419.Utente.Logo")
                    If sLogo = "FORBIDDEN" Then
                        ' Impedita la gestione dell'avatar dell'utente da parte della licenza Macchine
                        buOpenAvatar.Enabled = False
                        buLockAvatar.Image = My.Resources.tbrUnlocks24
                        picAvatar.Image = My.Resources.lockavatars64
                    Else
                        picAvatar.Image = My.Resources.noavatars64
                    End If
                    buPassword.Visible = String.IsNullOrEmpty(CurrentLDAPProfile)
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Turns each synced row into CurrentUser. Clearing ExceptionThrownDelegate first stops the
    ''' handler left by a previous eBeforeUpdate, which captured that update's CancelEventArgs, from
    ''' firing during this load.
    ''' </summary>
    Private Sub frmProUtente_eAfterSync(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        If Not e.RowNew Is Nothing Then
            Dim cU As New clUtente()
            ' Patch per evitare di avere errori in caso di doppia connessione fantasma
            cUserMan.ExceptionThrownDelegate = Nothing
            If cUserMan.LoadSelectedUserFromDataRow(CType(e.RowNew, cemfuDataSet.UtenteRow), cU) Then
                CurrentUser = cU
                grdAut.Utente = CurrentUser
            Else
                ' Ricadiamo sullo SharedUser, sicuramente da annullare...
                cU = New clUtente()
                ' On the fallback path, authorization editing is disabled and the event UserMan
                ' left pending is shown. Only the listed fields are synced, so CurrentUser stays
                ' at its previous value if this second sync also fails.
                buAutUtente.Enabled = False
                BaseApp.Current.EventMan.Display()
                With cU
                    If .Sync(e.RowNew, "CI", "Password", "Privilegio", "SYS", "Stato") Then
                        CurrentUser = cU
                        grdAut.Utente = CurrentUser
                    End If
                End With
            End If
            If Not CurrentUser Is Nothing Then
                ' Licenza avatar utente da Macchine
                Dim sLicenceLogoUser As String = CurrentUser.Configurazione("CEM419.Utente.Logo")
                Dim sLicenceLogoSystem As String = clUtente.SystemUser.Configurazione("CEM419.Utente.Logo")
                If sLicenceLogoUser = "FORBIDDEN" Or sLicenceLogoSystem = "FORBIDDEN" Then
                    ' Impedita la gestione dell'avatar dell'utente da parte della licenza Macchine
                    buOpenAvatar.Enabled = False
                    buLockAvatar.Image = My.Resources.tbrUnlocks24
                    picAvatar.Image = My.Resources.lockavatars64
                Else
                    If String.IsNullOrEmpty(sLicenceLogoUser) Then
                        picAvatar.Image = My.Resources.noavatars64
                    Else
                        picAvatar.Image = GetAvatar(sLicenceLogoUser)
                        If picAvatar.Image Is Nothing Then
                            picAvatar.Image = My.Resources.noavatars64
                        Else
                            buDelAvatar.Enabled = buOpenAvatar.Enabled
                        End If
                    End If
                End If
                ' /Licenza avatar utente da Macchine
                ' System sempre autorizzato per tutto
                If IsSystem Then
                    ' The system user's identity, role, state and name are locked. buPassword
                    ' visibility is adjusted only for other users.
                    txtCI.ReadOnly = True
                    buPrivilegio.Enabled = False
                    buStato.Enabled = False
                    txtNominativo.ReadOnly = True
                Else
                    buPassword.Visible = String.IsNullOrEmpty(CurrentLDAPProfile)
                End If
                ' /System sempre autorizzato per tutto
            End If
        End If
    End Sub
    ''' <summary>
    ''' Configuration rows are merged on every save, but authorizations are written only when the
    ''' grid reports changes. The delegate sends UserMan exceptions through proERRUpdateItem and
    ''' cancels the update when that returns False. A False result from the save call shows the
    ''' pending event and cancels as well.
    ''' </summary>
    Private Sub frmProUtente_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeUpdate
        priBeforeSaveUserSetting()
        If grdAut.IsModi Then
            Dim drU As cemfuDataSet.UtenteAutorizzazioneRow = Nothing
            cUserMan.ExceptionThrownDelegate = _
                Sub(sdr As UserMan, args As Framework.CancelEventArgs(Of System.Exception))
                    e.Cancel = Not proERRUpdateItem(args.Value)
                End Sub
            If Not cUserMan.SaveSelectedUserAuthorizationsToDataRow(CurrentUser, drU) Then
                BaseApp.Current.EventMan.Display()
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sync and update name the same child tables, so authorization and configuration rows load and
    ''' save together with the user row.
    ''' </summary>
    Private Sub frmProUtente_eSync(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        e.Command.ChildTables.Add("UtenteAutorizzazione")
        e.Command.ChildTables.Add("UtenteConfigurazione")
    End Sub
    Private Sub frmProUtente_eUpdate(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        e.Command.ChildTables.Add("UtenteAutorizzazione")
        e.Command.ChildTables.Add("UtenteConfigurazione")
    End Sub
#End Region

#Region " Validazione "
    ''' <summary>
    ''' CI and Stato, compared case-insensitively, must be non-null and not blank; a value of only
    ''' spaces counts as empty. Other fields are not checked here.
    ''' </summary>
    Private Sub frmProUtente_eValidateFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs) Handles Me.eValidateFieldValue
        With BaseApp.Current.EventMan
            Select Case e.Field.ToUpperInvariant
                Case "CI", "STATO"
                    e.ErrorMessage = .ValidateField((e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim)), DataMemberTable, e.Field, enFieldErrorType.NullValue)
            End Select
        End With
    End Sub
#End Region

#Region " Controlli "
    Private Sub grdAut_ReadOnlyTableChanged(ByVal sender As Object, ByVal e As EventArgs)
        If grdAut.ReadOnlyTable Then
            buAutUtente.Image = My.Resources.tbrLocks24
        Else
            buAutUtente.Image = My.Resources.tbrUnlocks24
        End If
    End Sub
    ''' <summary>
    ''' "Aut" is passed as the changed-field name with a null value, only so the base form learns
    ''' that the authorizations changed.
    ''' </summary>
    Private Sub grdAut_IsModiChangedTrue(ByVal sender As Object, ByVal e As EventArgs)
        sLastParseField = "Aut"
        objLastParseValue = Nothing
        OnChangedFieldValue()
    End Sub
    ''' <summary>
    ''' An empty topic opens "cem4_aut.htm"; topic "macchina" opens "cem4_aut_macchina.htm" from the
    ''' help provider's namespace.
    ''' </summary>
    Private Sub grdAut_NeedHelp(ByVal sender As Object, ByVal e As Framework.EventArgs(Of String))
        Dim sHelpFile As String = String.Empty
        If String.IsNullOrEmpty(e.Value) Then
            sHelpFile = "cem4_aut.htm"
        Else
            sHelpFile = String.Concat("cem4_aut_", e.Value, ".htm")
        End If
        Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, sHelpFile)
    End Sub
#End Region

#Region " Privilegio dell'utente "
    ''' <summary>
    ''' The item's Tag holds the numeric privilege value set in the constructor. CByte raises
    ''' OverflowException for values outside 0 to 255. If event 9651 is not generated, no dialog
    ''' appears and mbr stays Yes, so the change goes ahead. Changing the role reloads the default
    ''' authorizations, locks the grid and marks it modified.
    ''' </summary>
    Private Sub mnuSetPrivilegioTo_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not sender Is Nothing AndAlso TypeOf (sender) Is ToolStripItem Then
            Dim tsiS As ToolStripItem = CType(sender, ToolStripItem)
            If Not tsiS.Tag Is Nothing AndAlso IsNumeric(tsiS.Tag) Then
                Dim mbr As enMsgBoxResult = enMsgBoxResult.Yes
                Dim bPriv As Byte = CByte(tsiS.Tag)
                If BaseApp.Current.EventMan.Generate(9651, CI) Then mbr = BaseApp.Current.EventMan.Display()
                If mbr = enMsgBoxResult.Yes Then
                    CurrentUser.Ruolo = CType(bPriv, enRuoliUtente)
                    CurrentUser.SetAuthorizationDefault() ' Ricarica le autorizzazioni standard a secondo dell'utente
                    grdAut.ReadOnlyTable = True
                    grdAut.IsModi = True ' Ha modificato le autorizzazioni, lo deve fare a mano
                    bsOggetto.Current("Privilegio") = bPriv
                    sLastParseField = "Privilegio"
                    objLastParseValue = bPriv
                    OnChangedFieldValue()
                    priChangeIcon()
                End If
            End If
        End If
    End Sub
#End Region

#Region " Stato dell'utente "
    ''' <summary>
    ''' No confirmation is asked. The Tag string, such as "CRE", is written both to CurrentUser and
    ''' to the bound row before the base form is notified.
    ''' </summary>
    Private Sub mnuSetStatoTo_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not sender Is Nothing AndAlso TypeOf (sender) Is ToolStripItem Then
            Dim tsiS As ToolStripItem = CType(sender, ToolStripItem)
            If Not tsiS.Tag Is Nothing AndAlso Not String.IsNullOrEmpty(tsiS.Tag.ToString) Then
                Dim sStato As String = tsiS.Tag.ToString
                CurrentUser.Campi("Stato") = sStato
                bsOggetto.Current("Stato") = sStato
                sLastParseField = "Stato"
                objLastParseValue = sStato
                OnChangedFieldValue()
                priChangeIcon()
            End If
        End If
    End Sub
#End Region

#Region " Gestione autorizzazioni "
    ''' <summary>
    ''' Toggles grid editing. Going from read-only to editable needs authorization 9665. It is
    ''' allowed when the library lacks that entry, when the current user holds Tutto, or when the
    ''' user holds FX and is the global Admin. Going back to read-only is always allowed. Otherwise
    ''' another user's authorization is requested, and a result of at least Consenti toggles the
    ''' grid.
    ''' </summary>
    Private Sub buAutUtente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buAutUtente.Click
        ' Aut Specifica per edit Autorizzazioni per utente.
        Dim cAutRich As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(9665)
        Dim bAbi As Boolean = cAutRich Is Nothing
        If grdAut.ReadOnlyTable And Not bAbi Then
            ' Utenti sprovvisti della unlock password
            Dim cAut As clAutorizzazioneUtente = clUtente.CurrentUser.Autorizzazioni(9665)
            If Not cAut Is Nothing Then
                If cAut.Valore = enValoreAutorizzazione.Tutto Then bAbi = True
                If cAut.Valore = enValoreAutorizzazione.FX Then
                    If clUtente.CurrentUser.UserGUID = BaseApp.Current.GlobalGUID("Admin") Then bAbi = True
                End If
            End If
        Else
            bAbi = True
        End If
        If bAbi Then
            grdAut.ReadOnlyTable = Not grdAut.ReadOnlyTable
        Else
            Dim cIndAut As enAutorizzazioneElevata = clUtente.CurrentUser.GetAuthorizationFromAnotherUser(9665, cAutRich, clUtente.CurrentUser.ToString)
            If cIndAut >= enAutorizzazioneElevata.Consenti Then ' Ottenuta Unlock password
                grdAut.ReadOnlyTable = Not grdAut.ReadOnlyTable
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same rules as buAutUtente_Click with authorization 9669, but checks them on every
    ''' click. When allowed, it opens frmAutSistema as a modal dialog, which is disposed when it
    ''' closes.
    ''' </summary>
    Private Sub buAutSistema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buAutSistema.Click
        ' Aut Specifica per edit Autorizzazioni di sistema.
        Dim cAutRich As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(9669)
        Dim bAbi As Boolean = cAutRich Is Nothing
        If Not bAbi Then ' Utenti sprovvisti della unlock password
            Dim cAUt As clAutorizzazioneUtente = clUtente.CurrentUser.Autorizzazioni(9669)
            If Not cAUt Is Nothing Then
                If cAUt.Valore = enValoreAutorizzazione.Tutto Then bAbi = True
                If cAUt.Valore = enValoreAutorizzazione.FX Then
                    If clUtente.CurrentUser.UserGUID = BaseApp.Current.GlobalGUID("Admin") Then bAbi = True
                End If
            End If
        End If
        If Not bAbi Then
            Dim cIndAut As enAutorizzazioneElevata = clUtente.CurrentUser.GetAuthorizationFromAnotherUser(9669, cAutRich, clUtente.CurrentUser.ToString)
            bAbi = (cIndAut >= enAutorizzazioneElevata.Consenti)
        End If
        If bAbi Then
            Using myfrmAutSistema As New frmAutSistema()
                myfrmAutSistema.ShowDialog(Me)
            End Using
        End If
    End Sub
#End Region

#Region " Tab control "
    Private Sub T1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T1.SelectedIndexChanged
        ' Tab indexes 0 to 2 add a localized description on the line after the title; any other
        ' index leaves only the title line.
        Dim sDescrizione As String = BaseApp.GetString("Proprietà dell'utente") & " " & Environment.NewLine
        Select Case T1.SelectedIndex
            Case 0
                sDescrizione &= BaseApp.GetString("Scheda ""Generale"": raccoglie i dati anagrafici dell'utente.")
            Case 1
                sDescrizione &= BaseApp.GetString("Scheda ""Autorizzazioni"": privilegi ed operazioni consentite e negate all'utente.")
            Case 2
                sDescrizione &= BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo.")
        End Select
        labJunk.Text = sDescrizione
    End Sub
    ''' <summary>
    ''' Every time P2 is entered, the grid is re-initialized with the labels dictionary, which is
    ''' built only once. A failed Init leaves the grid read-only instead of enabling its controls.
    ''' </summary>
    Private Sub T1_Selecting(ByVal sender As Object, ByVal e As TabControlCancelEventArgs) Handles T1.Selecting
        If e.TabPage Is P2 Then
            ' P.PR29B: Editabilità Autorizzazioni a seconda delle stranezze della macchina
            If dicAutLocalisationStrings Is Nothing Then
                dicAutLocalisationStrings = New Dictionary(Of String, String)() From {
                    {"admin", BaseApp.GetString("aut.admin")},
                    {"Azienda", BaseApp.GetString("aut.azienda")},
                    {"FascicoloTecnico", BaseApp.GetString("aut.fascicolotecnico")},
                    {"Macchina", BaseApp.GetString("aut.macchina")},
                    {"norCartello", BaseApp.GetString("aut.norcartello")},
                    {"Norma", BaseApp.GetString("aut.norma")},
                    {"norPericolo", BaseApp.GetString("aut.norpericolo")},
                    {"Progetto", BaseApp.GetString("aut.progetto")},
                    {"Requisito", BaseApp.GetString("aut.requisito")},
                    {"Societa", BaseApp.GetString("aut.societa")},
                    {"Utente", BaseApp.GetString("aut.utente")},
                    {"norModello", BaseApp.GetString("aut.normodello")},
                    {"docFTVR.VRS", BaseApp.GetString("aut.docftvr.vrs")},
                    {"UtenteConfigurazione", BaseApp.GetString("aut.utenteconfigurazione")},
                    {"report.view", BaseApp.GetString("aut.report.view")},
                    {"report.print", BaseApp.GetString("aut.report.print")},
                    {"1", BaseApp.GetString("aut.1")},
                    {"2", BaseApp.GetString("aut.2")}}
            End If
            If grdAut.Init(dicAutLocalisationStrings) Then
                grdAut.AbilitaControlli()
            Else
                grdAut.ReadOnlyTable = True
            End If
        End If
    End Sub
#End Region

#Region " Avatar "
    ''' <summary>
    ''' Asks for the password twice. A blank first entry is accepted only when the system user's
    ''' authorization 9679 is Tutto; otherwise event 9679 is raised. The two entries must match, or
    ''' event 9602 is raised. A blank password, after Trim, stores DBNull. Any other password stores
    ''' the output of EncryptPassword, and only that encrypted text is passed to the change
    ''' notification.
    ''' </summary>
    Private Sub buPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPassword.Click
        Using myfrmGenericCredentials As New Jallavik.Framework.UI.frmGenericCredentials
        Dim sPassword1 As String = String.Empty, sPassword2 As String = String.Empty
        ' cAutSystem is used without a null check, so the system user must hold authorization
        ' 9679.
        Dim cAutSystem = clUtente.SystemUser.Autorizzazioni(9679)
        Dim bAbilitaPwd0 As Boolean = (cAutSystem.Valore = enValoreAutorizzazione.Tutto)
        myfrmGenericCredentials.Prompt = BaseApp.GetString("Inserisci la nuova password da assegnare all'utente")
        myfrmGenericCredentials.UserNameReadOnly = True
        myfrmGenericCredentials.UserName = CI
        If myfrmGenericCredentials.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sPassword1 = myfrmGenericCredentials.Password
            If String.IsNullOrWhiteSpace(sPassword1) And (Not bAbilitaPwd0) Then
                If BaseApp.Current.EventMan.Generate(9679, clUtente.SystemUser.Autorizzazioni(9679)) Then
                    BaseApp.Current.EventMan.Display()
                    Exit Sub
                End If
            Else
                myfrmGenericCredentials.Prompt = BaseApp.GetString("Conferma la nuova password da assegnare all'utente")
                myfrmGenericCredentials.Password = String.Empty
                If myfrmGenericCredentials.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sPassword2 = myfrmGenericCredentials.Password
                    If sPassword1 <> sPassword2 Then
                        If BaseApp.Current.EventMan.Generate(9602) Then
                            BaseApp.Current.EventMan.Display()
                            Exit Sub
                        End If
                    Else
                        If sPassword1.Trim = String.Empty Then
                            bsOggetto.Current("Password") = Convert.DBNull
                            sLastParseField = "Password"
                            objLastParseValue = String.Empty
                            OnChangedFieldValue()
                        Else
                            Dim sCryPassword As String = CurrentUser.EncryptPassword(sPassword1)
                            bsOggetto.Current("Password") = sCryPassword
                            sLastParseField = "Password"
                            objLastParseValue = sCryPassword
                            OnChangedFieldValue()
                        End If
                    End If
                End If
            End If
        End If
        End Using
    End Sub
    ''' <summary>
    ''' When event 9620 is shown, the dialog continues only on OK; when it is not generated, mbr
    ''' keeps OK. An empty result from SetAvatar leaves the stored configuration unchanged, although
    ''' the preview may already have changed.
    ''' </summary>
    Private Sub buOpenAvatar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOpenAvatar.Click
        Dim mbr As enMsgBoxResult = enMsgBoxResult.OK
        If BaseApp.Current.EventMan.Generate(9620) Then mbr = BaseApp.Current.EventMan.Display()
        If mbr = enMsgBoxResult.OK Then
            If diaOpen.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If Not String.IsNullOrEmpty(diaOpen.FileName) Then
                    Dim sBlob As String = SetAvatar(diaOpen.FileName)
                    If Not String.IsNullOrEmpty(sBlob) Then
                        CurrentUser.Configurazione("CEM419.Utente.Logo") = sBlob
                        buDelAvatar.Enabled = buOpenAvatar.Enabled
                        sLastParseField = "CEM419.Utente.Logo"
                        objLastParseValue = sBlob
                        OnChangedFieldValue()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The confirmation names the user by CI, or by the placeholder when the CI is empty. The logo
    ''' key is cleared to an empty string, which eAfterSync later shows as the placeholder picture.
    ''' </summary>
    Private Sub buDelAvatar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDelAvatar.Click
        Dim mbr As enMsgBoxResult = enMsgBoxResult.Yes
        Dim sCI As String = CI
        If String.IsNullOrEmpty(sCI) Then sCI = BaseApp.GetString("<senzanome>")
        If BaseApp.Current.EventMan.Generate(9621, sCI) Then mbr = BaseApp.Current.EventMan.Display()
        If mbr = enMsgBoxResult.Yes Then
            picAvatar.Image = My.Resources.noavatars64
            CurrentUser.Configurazione("CEM419.Utente.Logo") = String.Empty
            buDelAvatar.Enabled = False
            sLastParseField = "CEM419.Utente.Logo"
            objLastParseValue = String.Empty
            OnChangedFieldValue()
        End If
    End Sub
    ''' <summary>
    ''' Clicking the picture behaves like the open button, but only while that button is enabled.
    ''' </summary>
    Private Sub picAvatar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picAvatar.Click
        If buOpenAvatar.Enabled Then buOpenAvatar_Click(sender, e)
    End Sub
#End Region

#Region " Lock avatar "
    ''' <summary>
    ''' Toggles the lock. When the value is already "FORBIDDEN", it unlocks without confirmation by
    ''' setting an empty value. Otherwise, after confirmation 9622, it writes "FORBIDDEN", which
    ''' replaces any stored Base64 image.
    ''' </summary>
    Private Sub buLockAvatar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buLockAvatar.Click
        Dim sLicence As String = CurrentUser.Configurazione("CEM419.Utente.Logo")
        If sLicence = "FORBIDDEN" Then
            sLicence = String.Empty
            picAvatar.Image = My.Resources.noavatars64
            buLockAvatar.Image = My.Resources.tbrLocks24
            sLastParseField = "CEM419.Utente.Logo"
            objLastParseValue = sLicence
            OnChangedFieldValue()
        Else
            Dim mbr As enMsgBoxResult = enMsgBoxResult.Yes
            Dim sCI As String = CI
            If String.IsNullOrEmpty(sCI) Then sCI = BaseApp.GetString("<senzanome>")
            If BaseApp.Current.EventMan.Generate(9622, sCI) Then mbr = BaseApp.Current.EventMan.Display()
            If mbr = enMsgBoxResult.Yes Then
                sLicence = "FORBIDDEN"
                picAvatar.Image = My.Resources.lockavatars64
                buLockAvatar.Image = My.Resources.tbrUnlocks24
                sLastParseField = "CEM419.Utente.Logo"
                objLastParseValue = sLicence
                OnChangedFieldValue()
            End If
        End If
        ' Always written back. When the confirmation is declined, sLicence still holds the value
        ' read at the start, so nothing changes.
        CurrentUser.Configurazione("CEM419.Utente.Logo") = sLicence
    End Sub
#End Region

#Region " Costruttore "
    Public Sub New()
        InitializeComponent()
        ' Child index 0 is the front of the z-order, so panMain comes before panConsole and
        ' panTitolo.
        Controls.SetChildIndex(panMain, 0)
        Controls.SetChildIndex(panConsole, 1)
        Controls.SetChildIndex(panTitolo, 2)
        If Not BaseApp.DesignMode Then
            grdAut = New Framework.UI.Users.ucAutorizzazioni()
            BaseApp.FixDefaultFont(Me.Controls)
            ' The menus and image list are built only when the locale dataset has tables. State
            ' rows that lack CI or DS are skipped. The item name "mnuSetStatoTo" plus CI is the
            ' same key priChangeIcon looks up. The "CRE" state uses the "StatoTER" icon.
            If BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
                diaOpen.Filter = BaseApp.Current.GetDialogFilter("PIC")
                diaOpen.FilterIndex = 0
                Dim dtSta As DataTable = BaseApp.Current.LocaleDataSet.Tables("StatoUtente")
                For Each drSta As DataRow In dtSta.Rows
                    Dim sCI As String = If(drSta.IsNull("CI"), String.Empty, drSta("CI").ToString)
                    Dim sDS As String = If(drSta.IsNull("DS"), String.Empty, drSta("DS").ToString)
                    If Not String.IsNullOrEmpty(sDS) AndAlso Not String.IsNullOrEmpty(sCI) Then
                        Dim imaIco As Image = Framework.UI.Icons.absIconManager.Current.GetSingleResourceImage(String.Format("Stato{0}", If(sCI = "CRE", "TER", CType(sCI, String))), Framework.UI.Icons.enIconSize.Size24x24)
                        Dim mnuSta As New ToolStripMenuItem(sDS, imaIco, AddressOf mnuSetStatoTo_Click)
                        mnuSta.Name = String.Concat("mnuSetStatoTo", sCI)
                        mnuSta.Tag = sCI ' OK
                        buStato.DropDownItems.Add(mnuSta)
                    Else
                        Continue For
                    End If
                Next
                ' Privilege rows need DS and Value. A missing ResourceName defaults to "Up{0}ZZZ"
                ' formatted with the CI, e.g. CI "001" gives "Up001ZZZ". Value is padded to three
                ' digits, e.g. "2" gives "mnuSetPrivilegioTo002", to match priChangeIcon's key.
                ' CInt throws if Value is not numeric.
                Dim dtPri As DataTable = BaseApp.Current.LocaleDataSet.Tables("UtentePrivilegio")
                For Each drPri As DataRow In dtPri.Rows
                    Dim sCI As String = If(drPri.IsNull("CI"), String.Empty, drPri("CI").ToString)
                    Dim sDS As String = If(drPri.IsNull("DS"), String.Empty, drPri("DS").ToString)
                    Dim sValue As String = If(drPri.IsNull("Value"), String.Empty, drPri("Value").ToString)
                    Dim sRes As String = If(drPri.IsNull("ResourceName"), "Up{0}ZZZ", drPri("ResourceName").ToString)
                    If Not String.IsNullOrEmpty(sDS) AndAlso Not String.IsNullOrEmpty(sValue) Then
                        Dim imaPri As Image = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size24x24).Images(String.Format(sRes, sCI))
                        Dim mnuPri As New ToolStripMenuItem(sDS, imaPri, AddressOf mnuSetPrivilegioTo_Click)
                        mnuPri.Name = String.Concat("mnuSetPrivilegioTo", CInt(sValue).ToString("000"))
                        mnuPri.Tag = sValue ' OK
                        buPrivilegio.DropDownItems.Add(mnuPri)
                    Else
                        Continue For
                    End If
                Next
                grdAut.ImageList = Framework.UI.Icons.absIconManager.Current.CreateImageList("AutorizzazioneValore", Framework.UI.Icons.enIconState.IconOnly, Framework.UI.Icons.enIconSize.Size16x16, True)
            End If
            P3.Controls.Add(grdStats)
            grdStats.Dock = DockStyle.Fill
            ' The grid starts read-only, so unlocking always goes through buAutUtente_Click. Its
            ' events are attached here because grdAut is not declared WithEvents, so Handles
            ' clauses cannot be used.
            grdAut.ReadOnlyTable = True
            panAut.Controls.Add(grdAut)
            grdAut.Dock = DockStyle.Fill
            AddHandler grdAut.ReadOnlyTableChanged, AddressOf grdAut_ReadOnlyTableChanged
            AddHandler grdAut.IsModiChangedTrue, AddressOf grdAut_IsModiChangedTrue
            AddHandler grdAut.NeedHelp, AddressOf grdAut_NeedHelp
        End If
    End Sub
#End Region

End Class
