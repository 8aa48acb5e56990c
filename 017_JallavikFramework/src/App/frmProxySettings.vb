' Edits the application's proxy settings held in BaseApp.Current.MyProxy. Load copies the stored
' values into the controls, and the CheckedChanged handlers keep the address, port and credential
' fields read-only or enabled to match the selected options. OK writes the controls back into the
' same object and calls SaveSetting. Any exception is logged and the dialog stays open. The
' constructor adds the window title suffix, fonts, theme and an optional help topic before Load
' runs.
Namespace Jallavik.Framework.App
Public Class frmProxySettings
    Implements IAppWinStyle

    Private Sub opiDefaultWindowsProxy_CheckedChanged(sender As Object, e As EventArgs) _
        Handles opiDefaultWindowsProxy.CheckedChanged
        ' Choosing the default Windows proxy only locks the address and port; their text stays and
        ' is still read back on OK.
        Me.txtAddress.ReadOnly = Me.opiDefaultWindowsProxy.Checked
        Me.txtPort.ReadOnly = Me.opiDefaultWindowsProxy.Checked
    End Sub

    Private Sub cheProxyNeedCredentials_CheckedChanged(sender As Object, e As EventArgs) _
        Handles cheProxyNeedCredentials.CheckedChanged
        ' User name and password are editable only when credentials are needed and custom
        ' credentials are chosen; with the check box ticked but custom unticked, Not False Or Not
        ' True gives True, so both stay read-only.
        Me.opiUseDefaultCredentials.Enabled = Me.cheProxyNeedCredentials.Checked
        Me.opiUseCustomCredentials.Enabled = Me.cheProxyNeedCredentials.Checked
        Me.txtUserName.ReadOnly = Not Me.opiUseCustomCredentials.Checked Or Not Me.cheProxyNeedCredentials.Checked
        Me.txtPassword.ReadOnly = Not Me.opiUseCustomCredentials.Checked Or Not Me.cheProxyNeedCredentials.Checked
    End Sub

    Private Sub opiUseDefaultCredentials_CheckedChanged(sender As Object, e As EventArgs) _
        Handles opiUseDefaultCredentials.CheckedChanged
        ' The same rule is repeated here and in the next handler because toggling either radio
        ' button changes opiUseCustomCredentials.
        Me.txtUserName.ReadOnly = Not Me.opiUseCustomCredentials.Checked Or Not Me.cheProxyNeedCredentials.Checked
        Me.txtPassword.ReadOnly = Not Me.opiUseCustomCredentials.Checked Or Not Me.cheProxyNeedCredentials.Checked
    End Sub

    Private Sub opiUseCustomCredentials_CheckedChanged(sender As Object, e As EventArgs) _
        Handles opiUseCustomCredentials.CheckedChanged
        Me.txtUserName.ReadOnly = Not Me.opiUseCustomCredentials.Checked Or Not Me.cheProxyNeedCredentials.Checked
        Me.txtPassword.ReadOnly = Not Me.opiUseCustomCredentials.Checked Or Not Me.cheProxyNeedCredentials.Checked
    End Sub

    Private Sub frmProxySettings_Load(sender As Object, e As EventArgs) _
        Handles Me.Load
        ' The assignments below raise the CheckedChanged handlers whenever they change a value,
        ' which is what sets the initial read-only and enabled states.
        Dim cProxy = BaseApp.Current.MyProxy

        Me.opiDefaultWindowsProxy.Checked = cProxy.UseDefaultWindowsProxy
        Me.opiCustomProxy.Checked = Not Me.opiDefaultWindowsProxy.Checked
        ' With no stored address, the address and port boxes keep their designer text.
        If cProxy.ProxyAddress IsNot Nothing Then
            Me.txtAddress.Text = cProxy.ProxyAddress.Host
            Me.txtPort.Text = CStr(cProxy.ProxyAddress.Port)
        End If
        Me.cheProxyNeedCredentials.Checked = cProxy.ProxyNeedCredentials
        Me.opiUseDefaultCredentials.Checked = cProxy.ProxyUseDefaultCredentials
        Me.opiUseCustomCredentials.Checked = Not Me.opiUseDefaultCredentials.Checked
        Me.txtUserName.Text = cProxy.ProxyUserName
        Me.txtPassword.Text = cProxy.ProxyPassword
    End Sub

    Private Sub buOk_Click(sender As Object, e As EventArgs) _
        Handles buOk.Click
        ' If any step throws, for example a port that CInt or UriBuilder rejects, the error is
        ' logged, SaveSetting is not reached and the dialog stays open.
        Try
            Dim cProxy = BaseApp.Current.MyProxy

            Dim cAddress As Uri = Nothing
            ' A blank address leaves cAddress as Nothing, so the stored ProxyAddress is kept
            ' rather than cleared.
            If Not String.IsNullOrEmpty(Me.txtAddress.Text.Trim) Then
                Dim porta As Integer = 80
                ' Port falls back to 80 when the text is not numeric: "8080" gives 8080, while ""
                ' or "abc" gives 80.
                If IsNumeric(Me.txtPort.Text) Then porta = CInt(Me.txtPort.Text)
                ' Only the host and port from the form are used, and the scheme is always http.
                cAddress = New UriBuilder("http", Me.txtAddress.Text.Trim, porta).Uri
            End If

            cProxy.UseDefaultWindowsProxy = Me.opiDefaultWindowsProxy.Checked
            If cAddress IsNot Nothing Then cProxy.ProxyAddress = cAddress
            cProxy.ProxyNeedCredentials = Me.cheProxyNeedCredentials.Checked
            cProxy.ProxyUseDefaultCredentials = Me.opiUseDefaultCredentials.Checked
            ' User name and password are saved even when credentials are not needed or default
            ' credentials are chosen.
            cProxy.ProxyUserName = Me.txtUserName.Text
            cProxy.ProxyPassword = Me.txtPassword.Text
            cProxy.SaveSetting()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            Me.DialogResult = DialogResult.None
        End Try
    End Sub

    Private Sub buHelp_Click(sender As Object, e As EventArgs) _
        Handles buHelp.Click
        ' Visualizzo l'help della form.
        Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
    End Sub

    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            ' Each call returns a new one-element array holding the title panel.
            Return New Control() {Me.panTitolo}
        End Get
    End Property

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiunge al titolo della finestra il nome dell'applicazione.
        Me.Text = Me.Text & " - " & BaseApp.Current.WindowsTitle
        ' Gestione dei font principali dell'applicazione.
        BaseApp.FixDefaultFont(Me.Controls)
        ' Imposto lo stile della finestra.
        If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

        ' Recupero il nome della pagina di help associata alla finestra.
        Dim HelpKey = BaseApp.Current.GlobalObject("HelpPage." & Me.Name)
        ' Help is wired only when GlobalObject holds a key built from the form name, for example
        ' "HelpPage.frmProxySettings"; otherwise the help button is hidden.
        If HelpKey IsNot Nothing Then
            ' Imposto il file chiave di help.
            Me.hlpProv.HelpNamespace = BaseApp.HelpFile
            Me.hlpProv.SetHelpKeyword(Me, HelpKey.ToString)
            Me.hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
            Me.hlpProv.SetShowHelp(Me, True)
            ' Gestisco il pulsante di help.
            Me.buHelp.Visible = True
        Else
            ' Gestisco il pulsante di help.
            Me.buHelp.Visible = False
        End If

    End Sub

End Class
End Namespace
