' Shows a modal dialog for editing a SQL Server connection string: server, Windows or SQL Server
' login, user name and password. It also shows a diagnostic report on local SQL Server instances,
' and clickable hints that load preset connection strings. The constructor resolves the connection
' manager and applies theme and help settings. Load runs diagnostics, picks a default string when
' none was given, fills the fields and builds the hints. OK writes the fields back through a
' cached SqlConnectionStringBuilder and closes only if the connection test succeeds.
' GetDelegateFactory wraps the whole exchange as an event handler driven by a tuple.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Text
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Sql
Imports Microsoft.VisualBasic.Strings

Namespace Data.Sql
Public Class frmConnect
    Implements IAppWinStyle

    ''' <summary>
    ''' Set on Load from CheckDatabaseFile. It selects the local or remote default connection and
    ''' decides which hint set priRefreshHints builds.
    ''' </summary>
    Private boCheckDB As Boolean = False
    Private sConnectionString As String = String.Empty
    Private cConnectionMan As clConnectionManager
    Private boShowHints As Boolean
    ''' <summary>
    ''' Cache parsed from sConnectionString. The ConnectionString setter drops it on every change,
    ''' and ConnectionStringBuilder rebuilds it lazily, so it always matches the stored string.
    ''' </summary>
    Private bldConnectionString As SqlConnectionStringBuilder = Nothing

    ''' <summary>
    ''' The sender is cast to clConnectionManager and handed to the dialog. In the tuple, Item1 is
    ''' the incoming connection string, Item2 the hint flag and Item3 the result. On OK the tuple
    ''' carries the edited string and Cancel is False. Otherwise it keeps the original string and
    ''' Cancel is True.
    ''' </summary>
    Public Shared Function GetDelegateFactory() As EventHandler(Of CancelEventArgs(Of Tuple(Of String, Boolean, DialogResult)))
        Return Sub(sender As Object, args As CancelEventArgs(Of Tuple(Of String, Boolean, DialogResult)))
                   Using frm As New frmConnect(DirectCast(sender, clConnectionManager))
                   With frm

                       .ConnectionString = args.Value.Item1
                       .ShowHints = args.Value.Item2

                       Dim rslt As DialogResult = args.Value.Item3
                       rslt = .ShowDialog()

                       If rslt = DialogResult.OK Then
                           ' Item2 goes back unchanged. Only the connection string and the dialog
                           ' result are updated.
                           args.Value = New Tuple(Of String, Boolean, DialogResult)(.ConnectionString, args.Value.Item2, rslt)
                           args.Cancel = False
                       Else
                           args.Value = New Tuple(Of String, Boolean, DialogResult)(args.Value.Item1, args.Value.Item2, rslt)
                           args.Cancel = True
                       End If
                   End With
                   End Using
               End Sub
    End Function

<Browsable(False)> _
<Localizable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property ConnectionString() As String
        Get
            Return sConnectionString
        End Get
        Set(ByVal value As String)
            ' Assigning the same text leaves the cached builder alone. A new non-empty value is
            ' parsed at once, so a malformed string raises here from SqlConnectionStringBuilder.
            ' An empty or Nothing value leaves no builder at all.
            If (sConnectionString <> value) Then
                sConnectionString = value
                If Not bldConnectionString Is Nothing Then
                    bldConnectionString = Nothing
                End If
                If Not String.IsNullOrEmpty(sConnectionString) Then
                    bldConnectionString = New SqlConnectionStringBuilder(sConnectionString)
                End If
            End If
        End Set
    End Property


<Browsable(False)> _
<Localizable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ConnectionMan() As clConnectionManager
        Get
            Return cConnectionMan
        End Get
    Protected Set(ByVal value As clConnectionManager)
            cConnectionMan = value
        End Set
    End Property

<Browsable(False)> _
<Localizable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property ShowHints() As Boolean
        Get
            Return boShowHints
        End Get
        Set(ByVal value As Boolean)
            boShowHints = value
        End Set
    End Property

<Browsable(False)> _
<Localizable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Protected Overridable ReadOnly Property ConnectionStringBuilder() As SqlConnectionStringBuilder
        Get
            ' Returns Nothing while ConnectionString is empty. Callers treat that as "no
            ' connection to edit".
            If (bldConnectionString Is Nothing) AndAlso (Not String.IsNullOrEmpty(ConnectionString)) Then
                bldConnectionString = New SqlConnectionStringBuilder(ConnectionString)
            End If
            Return bldConnectionString
        End Get
    End Property

    ''' <summary>
    ''' Copies the builder into the controls. Login index 0 means integrated security and index 1
    ''' means SQL Server login. With no builder, every input and the buAva button are disabled
    ''' instead.
    ''' </summary>
    Private Sub priSetFormFields()
        Dim sql As SqlConnectionStringBuilder = ConnectionStringBuilder
        If Not sql Is Nothing Then
            txtServer.Text = sql.DataSource
            comLogin.SelectedIndex = If(sql.IntegratedSecurity, 0, 1)
            txtUtente.Text = sql.UserID
            txtPassword.Text = sql.Password
        Else
            txtServer.Enabled = False
            comLogin.Enabled = False
            txtUtente.Enabled = False
            txtPassword.Enabled = False
            buAva.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' The reverse of priSetFormFields. With integrated security the stored user and password are
    ''' blanked, so no credentials survive in a Windows-login string. If there is no builder,
    ''' nothing changes.
    ''' </summary>
    Private Sub priSetConnectionString()
        Dim sql As SqlConnectionStringBuilder = ConnectionStringBuilder
        If Not sql Is Nothing Then
            sql.DataSource = txtServer.Text
            sql.IntegratedSecurity = (comLogin.SelectedIndex = 0)
            If Not sql.IntegratedSecurity Then
                sql.UserID = txtUtente.Text
                sql.Password = txtPassword.Text
            Else
                sql.UserID = String.Empty
                sql.Password = String.Empty
            End If
            ' Writes the field directly rather than through the property, so the builder just
            ' updated stays cached. The property setter would see a different string and discard
            ' it.
            sConnectionString = sql.ConnectionString
        End If
    End Sub


    ''' <summary>
    ''' Builds the hint text. Each "#n" placeholder in the translated message is replaced, in
    ''' dictionary insertion order, by a preset label. Each replacement becomes a link whose
    ''' LinkData is that preset's connection string.
    ''' </summary>
    Private Sub priRefreshHints()
        Try
            If ShowHints Then
                Dim temp As New Dictionary(Of String, String)(2)
                Dim stxt As String = String.Empty

                If boCheckDB Then
                    ' Traced on the OS version: 6.1 passes both tests and gets three presets, 6.0
                    ' or 10.0 fails the Minor test and gets two, and 5.x gets only the SQLEXPRESS
                    ' preset.
                    If (Environment.OSVersion.Version.Major > 5) Then
                        If (Environment.OSVersion.Version.Minor > 0) Then
                            '.\MSSQLLOCALDB
                            temp.Add("(LocalDB)\MSSQLLocalDB", ConnectionMan.DefaultLocalDB2014Connection.ConnectionString)
                            '.\v11.0
                            temp.Add("(LocalDB)\v11.0", ConnectionMan.DefaultLocalDB2012Connection.ConnectionString)
                            '.\SQLEXPRESS
                            temp.Add(".\SQLEXPRESS", ConnectionMan.DefaultLocalConnection.ConnectionString)

                            stxt = BaseApp.GetString("Se non sai come impostare la connessione, fai click su #1 o #2 oppure #3 e premi il pulsante Connetti per provare le configurazioni predefinite.")
                        Else
                            '.\v11.0
                            temp.Add("(LocalDB)\v11.0", ConnectionMan.DefaultLocalDB2012Connection.ConnectionString)
                            '.\SQLEXPRESS
                            temp.Add(".\SQLEXPRESS", ConnectionMan.DefaultLocalConnection.ConnectionString)

                            stxt = BaseApp.GetString("Se non sai come impostare la connessione, fai click su #1 oppure #2 e premi il pulsante Connetti per provare le configurazioni predefinite.")
                        End If
                    Else
                        '.\SQLEXPRESS
                        temp.Add(".\SQLEXPRESS", ConnectionMan.DefaultLocalConnection.ConnectionString)

                        stxt = BaseApp.GetString("Se non sai come impostare la connessione, fai click su #1 e premi il pulsante Connetti per provare le configurazioni predefinite.")
                    End If
                Else
                    '.\SQLEXPRESS
                    temp.Add(".\SQLEXPRESS", ConnectionMan.DefaultRemoteConnection.ConnectionString)

                    stxt = BaseApp.GetString("Inserisci il nome o l'indirizzo IP del server remoto su cui è installato MS SQL Server. " & _
                            "Se il server ospita più istanze, è obbligatorio specificare un'istanza nel formato nomeserver\istanza. " & _
                            "L'istanza predefinita su server locale è #1.")
                End If

                Dim msg As String = stxt
                ' indx numbers the placeholders, so the first entry replaces "#1", the second
                ' "#2", and so on.
                Dim val As String, tok As String, pos As String, indx As Integer = 0
                Dim links As New List(Of LinkLabel.Link)(3)
                For Each kvp As KeyValuePair(Of String, String) In temp
                    Dim lastmsg As String = msg
                    val = kvp.Key
                    tok = kvp.Value
                    indx += 1
                    pos = "#" & indx
                    ' Replaces only the first occurrence of the placeholder. If the translated
                    ' text lacks it, msg is unchanged and no link is made.
                    msg = Replace(msg, pos, val, 1, 1)
                    If (msg <> lastmsg) Then
                        ' Posizione di inizio del collegamento
                        Dim inzio As Integer = InStr(lastmsg, pos)
                        ' InStr is 1-based and LinkLabel offsets are 0-based, hence the minus one.
                        ' For example, "#1" found at position 19 gives a link starting at 18 and
                        ' spanning the label's length. Earlier substitutions are already in
                        ' lastmsg, so later offsets account for them.
                        Dim colleg As New LinkLabel.Link(inzio - 1, val.Length, tok)
                        colleg.Description = tok
                        colleg.Enabled = True
                        colleg.Name = val
                        links.Add(colleg)
                    End If
                Next

                stxt = msg
                ' The links are added after the final text is set, since their offsets refer to
                ' the fully substituted message.
                lnkHint.Text = stxt
                For Each lnk As LinkLabel.Link In links
                    lnkHint.Links.Add(lnk)
                Next
            End If
        Catch ex As Exception
            ' Any failure while building hints turns hints off and logs the exception instead of
            ' breaking the dialog.
            ShowHints = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' The panel's visibility follows ShowHints in every case, including when hints were
            ' off from the start.
            panHint.Visible = ShowHints
        End Try
    End Sub

    ''' <summary>
    ''' Builds the diagnostic text. Exceptions are appended to the report rather than raised, so
    ''' txtDiagnosi always receives whatever was gathered.
    ''' </summary>
    Private Sub priDiagnosticInfo()
        Dim testo As New StringBuilder(1024)
        Try
            '1)Recupero istanze di SQL Server presenti
            Dim instances As List(Of clSQLServerInfo) = New clEmbeddedSQLInstall().EnumerateSQLServerInfo()
            '2) In caso di problemi cerco di recuperare informazioni utili alla diagnosi del problema
            testo.Append(" (1) ")
            If (Not instances Is Nothing) AndAlso (instances.Count > 0) Then
                testo.AppendLine(BaseApp.GetString("Elenco istanze SQL Server rilevate:"))
                For Each si As clSQLServerInfo In instances
                    testo.Append(" - ")
                    testo.AppendLine(si.ToString())
                Next
                testo.AppendLine()
                ' Counts running processes named "sqlservr". Any non-zero count is reported as
                ' running, together with the count.
                Dim isServiceRunning As Integer = Diagnostics.Process.GetProcessesByName("sqlservr").Length
                testo.Append(" (2) ")
                If isServiceRunning <> 0 Then
                    testo.AppendFormat(BaseApp.GetString("Servizio 'sqlservr' in esecuzione ({0})"), isServiceRunning)
                    testo.AppendLine()
                Else
                    testo.AppendLine(BaseApp.GetString("Servizio 'sqlservr' NON in esecuzione!"))
                End If
            Else
                testo.AppendLine(BaseApp.GetString("SQL Server potrebbe non essere correttamente installato sul computer locale."))
            End If

        Catch ex As Exception
            testo.AppendLine()
            testo.AppendFormat(BaseApp.GetString("Si è verificata un'eccezione: {0}"), ex.ToString())
        Finally
            txtDiagnosi.Text = testo.ToString()
        End Try
    End Sub

    '1)Visualizzazione pannello di connessione AutoVerifica
    Private Sub buAva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buAva.Click
        ' priSetConnectionString runs first so the sub-dialog starts from the user's current
        ' edits. Its result is taken back only on OK, and the fields are then refreshed from it.
        Using frmAva As New frmConnectAva(ConnectionMan)
        With frmAva
            priSetConnectionString()
            .ConnectionString = ConnectionString
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ConnectionString = .ConnectionString
                priSetFormFields()
            End If
        End With
        End Using
    End Sub


    ''' <summary>
    ''' The Windows login choice (index 0) needs no credentials, so the user and password boxes are
    ''' disabled.
    ''' </summary>
    Private Sub comLogin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comLogin.SelectedIndexChanged
        If (comLogin.SelectedIndex = 0) Then
            '#Windows
            txtUtente.Enabled = False
            txtPassword.Enabled = False
        Else
            '#Utente di SQL Server
            txtUtente.Enabled = True
            txtPassword.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. boCheckDB must be set before priRefreshHints reads it, and the default
    ''' string must be in place before the fields are filled.
    ''' </summary>
    Private Sub frmConnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        priDiagnosticInfo()
        boCheckDB = ConnectionMan.CheckDatabaseFile()
        If String.IsNullOrEmpty(ConnectionString) Then
            If (boCheckDB) Then
                ConnectionString = ConnectionMan.DefaultLocalConnection.ConnectionString
            Else
                ConnectionString = ConnectionMan.DefaultRemoteConnection.ConnectionString
            End If
        End If
        priSetFormFields()
        priRefreshHints()
    End Sub


    Private Sub lnkHint_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHint.LinkClicked
        Dim lnk As LinkLabel.Link = e.Link
        ' A hint click replaces the whole connection string with the preset and redisplays it. It
        ' neither tests nor closes the dialog.
        ConnectionString = lnk.LinkData.ToString()
        priSetFormFields()

    End Sub

    ''' <summary>
    ''' The edited fields go into the string before testing. DialogResult is set to OK, which closes
    ''' the dialog, only when TestConnection returns True. EventMan.Display runs on both outcomes.
    ''' </summary>
    Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOk.Click
        priSetConnectionString()

        If Not ConnectionMan.TestConnection(ConnectionString, False) Then
            BaseApp.Current.EventMan.Display()
        Else
            BaseApp.Current.EventMan.Display()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
        ' The help topic comes from the keyword the constructor registered, and the button is
        ' visible only when that keyword exists.
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

    ''' <summary>
    ''' When the passed manager is Nothing, falls back to the application's manager, keyed by
    ''' ConnectionKey when one is set. Hints start enabled.
    ''' </summary>
    Public Sub New(ByRef cConnectionManNEW As clConnectionManager)
        cConnectionMan = cConnectionManNEW
        boShowHints = True
        InitializeComponent()

        ' In design mode the constructor stops here, before any BaseApp.Current access, so
        ' ConnectionMan may stay Nothing.
        If BaseApp.DesignMode Then Return
        If (ConnectionMan Is Nothing) Then
            If (Not String.IsNullOrEmpty(BaseApp.Current.ConnectionKey)) Then
                ConnectionMan = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
            Else
                ConnectionMan = BaseApp.Current.ConnectionMan
            End If
        End If

        Me.Text = String.Concat(Me.Text, " - ", BaseApp.Current.WindowsTitle)

        If (Not String.IsNullOrEmpty(ConnectionMan.Key)) Then
            labJunk.Text = String.Concat(labJunk.Text, Environment.NewLine, BaseApp.GetStringFormat("Profilo: {0}", ConnectionMan.Key))
        End If

        If (BaseApp.Current.ThemeMan IsNot Nothing) Then
            BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If
        BaseApp.FixDefaultFont(Me.Controls)

        ' A global object named "HelpPage." plus the form name supplies the help keyword. Without
        ' it the help button is hidden.
        Dim obj As Object = BaseApp.Current.GlobalObject(String.Concat("HelpPage.", Me.Name))
        If (Not obj Is Nothing) Then
            hlpProv.HelpNamespace = BaseApp.HelpFile
            hlpProv.SetHelpKeyword(Me, obj.ToString())
            hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
            hlpProv.SetShowHelp(Me, True)
            buHelp.Visible = True
        Else
            buHelp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Exposes the title panel as the control that application styling treats as the title area.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get

    End Property
End Class
End Namespace
