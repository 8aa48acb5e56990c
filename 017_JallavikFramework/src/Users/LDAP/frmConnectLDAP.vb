' Edits the LDAP connection profile kept in the dataset of clUtenteLDAP.ConnectionMan. The
' constructor binds the "Profiles" and "AuthModes" tables to the controls through two
' BindingSources that update on every change, so typing writes straight into the current profile
' row. Ok commits that row and flags the connection manager, while Cancel rolls it back. The
' authentication combo decides which credential controls are usable. Two test buttons run the
' profile through a fresh clUtenteLDAP and report through the application's EventMan.
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI

Namespace Jallavik.Framework.Users.LDAP
''' <summary>
''' Interfaccia dialogo costruttore profilo connessione LDAP
''' </summary>
Public Class frmConnectLDAP
  Implements App.IAppWinStyle

  ''' <summary>
  ''' DataSet locale del profilo
  ''' </summary>
  Dim dsSource As DataSet = Nothing
  ''' <summary>
  ''' BindingSource locale del profilo
  ''' </summary>
  Dim bsSource As BindingSource = Nothing
  ''' <summary>
  ''' BindingSource ModiAutenticazione
  ''' </summary>
  Dim bsAuthModes As BindingSource = Nothing
  ''' <summary>
  ''' Valori prodotti dall'utilizzatore per il test di connessione
  ''' </summary>
  Dim sTestUserName As String = String.Empty
  ''' <summary>
  ''' Kept between test runs of the same form so the credentials dialog opens prefilled; never
  ''' written into the profile.
  ''' </summary>
  Dim sTestUserPassword As String = String.Empty

  ''' <summary>
  ''' Conferma modifiche
  ''' </summary>
  Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
    ' The manager is flagged as modified before the pending row edit is committed.
    clUtenteLDAP.ConnectionMan.isModi = True
    bsSource.EndEdit()
  End Sub

  ''' <summary>
  ''' Annulla modifiche
  ''' </summary>
  Private Sub buCancel_Click(sender As Object, e As EventArgs) Handles buCancel.Click
    ' Reverts the current row's uncommitted edits, which the OnPropertyChanged bindings have
    ' already pushed into it.
    bsSource.CancelEdit()
  End Sub

  ''' <summary>
  ''' Cambia valore combo modi autenticazione
  ''' </summary>
  Private Sub comLogin_SelectedIndexChanged(sender As Object, e As EventArgs)
    ' SelectedValue is the "ID" of the chosen AuthModes row; it can be Nothing while the combo is
    ' still being filled, hence the check.
    Dim iAuthType As Object = comLogin.SelectedValue
    Try
      If Not iAuthType Is Nothing Then
        ' The cases are powers of two, cast with CInt because ^ yields a Double: 2^4 = 16, 2^8 =
        ' 256, 2^9 = 512.
        Select Case iAuthType
          Case CInt(2 ^ 4)  '16: Login
            txtUtente.Enabled = False
            txtPassword.Enabled = False
            panPwdType.Enabled = True
          Case CInt(2 ^ 8)  ' 256: Applicazione LDAP (basic)
            txtUtente.Enabled = True
            txtPassword.Enabled = True
            panPwdType.Enabled = False
          Case CInt(2 ^ 9)  ' 512: Applicazione LDAP (SASL)
            txtUtente.Enabled = False
            txtPassword.Enabled = False
            panPwdType.Enabled = False
          ' Any other ID, including the binding's null value 0, enables all three controls.
          Case Else
            txtUtente.Enabled = True
            txtPassword.Enabled = True
            panPwdType.Enabled = True
        End Select
      End If
    Catch ex As Exception
      ' Do nothing
    End Try
  End Sub

  ''' <summary>
  ''' Esegue test di autenticazione
  ''' </summary>
  Private Sub buTestLogin_Click(sender As Object, e As EventArgs) Handles buTestLogin.Click
    Try
      ' The dialog is disposed only after its values have been copied into the fields.
      Using freCred As New frmGenericCredentials
      freCred.Prompt = BaseApp.GetString("Inserisci le credenziali d'accesso così come configurate sul tuo server LDAP:")
      freCred.UserName = sTestUserName
      freCred.Password = sTestUserPassword
      ' On Cancel the stored test credentials stay as they were and no test runs.
      If freCred.ShowDialog() = DialogResult.OK Then
        sTestUserName = freCred.UserName
        sTestUserPassword = freCred.Password
        Dim oU As New clUtenteLDAP
        ' Sync runs first with name and password, and Login is tried only if it succeeds. The
        ' failure branches generate no event of their own and only call Display.
        If oU.Sync(sTestUserName, sTestUserPassword) Then
          If oU.Login(sTestUserPassword) Then
            Dim sEvi As String = String.Format(BaseApp.GetString("Test di connessione riuscito con l'utente '{0}'."), freCred.UserName)
            ' Event 164 carries the success text, including the user name that was tested.
            BaseApp.Current.EventMan.Generate(164, sEvi)
            BaseApp.Current.EventMan.Display()
          Else
            BaseApp.Current.EventMan.Display()
          End If
        Else
          BaseApp.Current.EventMan.Display()
        End If
      End If
      End Using

    Catch ex As Exception
      ' Any exception becomes event 9619 carrying the exception, then it is shown.
      BaseApp.Current.EventMan.Generate(9619, ex)
      BaseApp.Current.EventMan.Display()
    End Try

  End Sub

  Private Sub buTestCount_Click(sender As Object, e As EventArgs) Handles buTestCount.Click
    Try
      Dim oU As New clUtenteLDAP
      Dim iU As Integer = oU.CountUsers()
      ' A negative count means failure, so no success event is added, but Display still runs. A
      ' count of 0 counts as success and reports "trovati 0 utenti".
      If iU >= 0 Then
        Dim sEvi As String = String.Format(BaseApp.GetString("Test di connessione riuscito, trovati {0} utenti."), iU)
        BaseApp.Current.EventMan.Generate(164, sEvi)
      End If
      BaseApp.Current.EventMan.Display()
    Catch ex As Exception
      BaseApp.Current.EventMan.Generate(9619, ex)
      BaseApp.Current.EventMan.Display()
    End Try
  End Sub

  Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
    ' Uses the keyword and namespace set in the constructor; the button is visible only when a
    ' help page was found.
    Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
  End Sub

  Public Sub New()
    ' Chiamata richiesta da Progettazione Windows Form.
    InitializeComponent()
    ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata InitializeComponent()

    If Not BaseApp.DesignMode Then

      ' Aggiorna titoli
      Me.Text &= " - " & BaseApp.Current.WindowsTitle
      ' The theme is applied only when a theme manager exists.
      If Not BaseApp.Current.ThemeMan Is Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
      BaseApp.FixDefaultFont(Me.Controls)
      ' Data source
      bsSource = New BindingSource
      bsAuthModes = New BindingSource
      ' Both BindingSources read this one dataset, one per table.
      dsSource = clUtenteLDAP.ConnectionMan.ProfileDataset
      bsSource.DataMember = "Profiles"
      bsSource.DataSource = dsSource
      bsAuthModes.DataMember = "AuthModes"
      bsAuthModes.DataSource = dsSource
      ' Associazione controlli
      AddHandler comLogin.SelectedIndexChanged, AddressOf comLogin_SelectedIndexChanged
      comLogin.DisplayMember = "CI"
      comLogin.ValueMember = "ID"
      ' The combo is populated before its SelectedValue binding below, so the bound
      ' "Autenticazione" ID can match an item.
      comLogin.DataSource = bsAuthModes

      txtServer.DataBindings.Add("Text", bsSource, "Host", False, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
      ' An empty Porta reads as 0.
      txtPorta.DataBindings.Add("Text", bsSource, "Porta", False, DataSourceUpdateMode.OnPropertyChanged, 0)
      txtBaseDN.DataBindings.Add("Text", bsSource, "BaseDN", False, DataSourceUpdateMode.OnPropertyChanged, String.Empty)

      ' Controlli riguardanti login
      comLogin.DataBindings.Add("SelectedValue", bsSource, "Autenticazione", True,
                                DataSourceUpdateMode.OnPropertyChanged, 0)
      txtUtente.DataBindings.Add("Text", bsSource, "Nomeutente", False,
                                 DataSourceUpdateMode.OnPropertyChanged, String.Empty)
      txtPassword.DataBindings.Add("Text", bsSource, "Password", False,
                                   DataSourceUpdateMode.OnPropertyChanged, String.Empty)
      ' Tipologia password
      chePwdNull.DataBindings.Add("Checked", bsSource, "flPwdEmpty", True, DataSourceUpdateMode.OnPropertyChanged, False)
      ' Each password-type check box maps to its own flag column, and a null flag shows as
      ' unchecked.
      chePwdPlain.DataBindings.Add("Checked", bsSource, "flPwdPlain", True, DataSourceUpdateMode.OnPropertyChanged, False)
      chePwdCrypt.DataBindings.Add("Checked", bsSource, "flPwdCrypt", True, DataSourceUpdateMode.OnPropertyChanged, False)
      chePwdMD5.DataBindings.Add("Checked", bsSource, "flPwdMD5", True, DataSourceUpdateMode.OnPropertyChanged, False)
      chePwdSHA1.DataBindings.Add("Checked", bsSource, "flPwdSHA1", True, DataSourceUpdateMode.OnPropertyChanged, False)
      chePwdSMD5.DataBindings.Add("Checked", bsSource, "flPwdSMD5", True, DataSourceUpdateMode.OnPropertyChanged, False)
      chePwdSSHA1.DataBindings.Add("Checked", bsSource, "flPwdSSHA1", True, DataSourceUpdateMode.OnPropertyChanged, False)
      chePwdSASL.DataBindings.Add("Checked", bsSource, "flPwdSASL", True, DataSourceUpdateMode.OnPropertyChanged, False)
      txtUserField.DataBindings.Add("Text", bsSource, "UserField", False, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
      txtPassField.DataBindings.Add("Text", bsSource, "PassField", False, DataSourceUpdateMode.OnPropertyChanged, String.Empty)

      ' Help
      Dim oPage As Object = BaseApp.Current.GlobalObject("HelpPage." & Name)
      ' The help page is looked up under "HelpPage." plus the form name. Without one, the help
      ' button is hidden and no keyword is set.
      If Not oPage Is Nothing Then
        Me.hlpProv.HelpNamespace = BaseApp.HelpFile
        Me.hlpProv.SetHelpKeyword(Me, oPage.ToString())
        Me.hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
        Me.hlpProv.SetShowHelp(Me, True)
        buHelp.Visible = True
      Else
        buHelp.Visible = False
      End If

    End If


  End Sub

  ''' <summary>
  ''' Controlli della testata dell'interfaccia
  ''' </summary>
  Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
    Get
      ' panTitolo is the only header control exposed for IAppWinStyle.
      Return New Control() {Me.panTitolo}
    End Get
  End Property

End Class
End Namespace
