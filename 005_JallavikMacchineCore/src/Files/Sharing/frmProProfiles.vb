' Edits one file-sharing connection profile held in a DataRow that the caller supplies, writing
' every change straight back into that row. The caller sets Datasource and CurrentRow, then calls
' Sync, which fills the controls from the row. Each editor control's Tag holds the name of the
' column it maps to. The form's own Tag is set to "!" while loading. The change handlers test that
' flag so that loading never writes back into the row, while their layout and enabling code still
' runs. The constructor binds the profile-type, protocol and login combos to tables of
' BaseApp.Current.LocaleDataSet; Sync binds the user combo to the "Utente" table of Datasource.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Logger
Imports Jallavik.Framework.Data.DataNavigation
Imports Jallavik.Framework.Files
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Extensions
Imports Jallavik.Framework.UI.Rtf
Imports Jallavik.Framework.UI.Viewers

Namespace Files.Sharing
Public Class frmProProfiles
    Implements IAppWinStyle

    Private bsProfileType As BindingSource
    Private bsUtenti As BindingSource
    Private bsProtocol As BindingSource
    Private bsLogin As BindingSource
    Private rowCurrent As DataRow
    Private ds As DataSet
    ''' <summary>
    ''' The row that every handler writes into. It must be assigned before Sync runs or before the
    ''' user edits anything, because the handlers index it without checking for Nothing.
    ''' </summary>
    Property CurrentRow() As DataRow
        Set(value As DataRow)
            rowCurrent = value
        End Set
        Get
            Return rowCurrent
        End Get
    End Property

    Property Datasource() As DataSet
        Set(value As DataSet)
            ds = value
        End Set
        Get
            Return ds
        End Get
    End Property

    ''' <summary>
    ''' Copies each column of CurrentRow into its control and returns True when every field loaded.
    ''' Any exception is logged and gives False. The Finally block clears the load flag even after a
    ''' failure, so later user edits are written to the row again.
    ''' </summary>
    Function Sync() As Boolean
        Dim xReturn As Boolean = False
        Try
            ' Without this flag, setting txtCI.Text below would fire txt_TextChanged, which writes
            ' the trimmed text back and marks the row as changed.
            Me.Tag = "!"
            '****************************************************************************************
            '* Utente Link e ComboBoxes.ucComboBox
            '****************************************************************************************
            bsUtenti = New BindingSource
            With bsUtenti
                .DataMember = "Utente"
                .DataSource = Datasource
                ' Users with higher Privilegio come first, then users ordered by CI. That makes
                ' index 0, which opiUserScope_CheckedChanged falls back to, the most privileged
                ' user.
                .Sort = " Privilegio DESC, CI ASC "
            End With
            With comGUIDP_Utente
                .DataSource = bsUtenti
                .DisplayMember = "CI"
                .ValueMember = "GUID"
            End With
            txtCI.Text = If(CurrentRow.IsNull(txtCI.Tag.ToString), "", CurrentRow(txtCI.Tag.ToString).ToString)
            comProfileType.SelectedValue = CurrentRow(comProfileType.Tag.ToString)
            ' An empty Guid means the profile applies globally. If the column is DBNull, CType
            ' throws InvalidCastException, which the Catch turns into a False result.
            Dim xGUID As Guid = CType(CurrentRow(comGUIDP_Utente.Tag.ToString), Guid)
            If xGUID = Guid.Empty Then
                opiGlobalScope.Checked = True
                comGUIDP_Utente.SelectedIndex = -1
            Else
                opiUserScope.Checked = True
                comGUIDP_Utente.SelectedValue = xGUID
            End If
            comProtocol.SelectedValue = CurrentRow(comProtocol.Tag.ToString)
            txtDS.Text = If(CurrentRow.IsNull(txtDS.Tag.ToString), "", CurrentRow(txtDS.Tag.ToString).ToString)
            txtServer.Text = If(CurrentRow.IsNull(txtServer.Tag.ToString), "", CurrentRow(txtServer.Tag.ToString).ToString)
            txtPort.Text = If(CurrentRow.IsNull(txtPort.Tag.ToString), "", CurrentRow(txtPort.Tag.ToString).ToString)
            ' A null login type selects value 0.
            comLogin.SelectedValue = If(CurrentRow.IsNull(comLogin.Tag.ToString), 0, CurrentRow(comLogin.Tag.ToString))
            txtUsername.Text = If(CurrentRow.IsNull(txtUsername.Tag.ToString), "", CurrentRow(txtUsername.Tag.ToString).ToString)
            txtPassword.Text = If(CurrentRow.IsNull(txtPassword.Tag.ToString), "", CurrentRow(txtPassword.Tag.ToString).ToString)
            txtRemotePath.Text = If(CurrentRow.IsNull(txtRemotePath.Tag.ToString), "", CurrentRow(txtRemotePath.Tag.ToString).ToString)
            txtMaxTransfers.Text = If(CurrentRow.IsNull(txtMaxTransfers.Tag.ToString), "", CurrentRow(txtMaxTransfers.Tag.ToString).ToString)
            ' comMaxChunks holds string items, so the value is converted to a string to match an
            ' item. A null column selects "5".
            comMaxChunks.SelectedItem = If(CurrentRow.IsNull(comMaxChunks.Tag.ToString), "5", CurrentRow(comMaxChunks.Tag.ToString).ToString)
            ' flLimits maps 1 to preview disabled and 2 to custom limits. Any other value,
            ' including null (read as 0), maps to no limits. Checking an option runs its
            ' CheckedChanged handler, which sets the size fields' visibility even during load.
            Dim XlLimits As Integer = BaseApp.NotNull(CurrentRow("flLimits"), 0)
            Select Case XlLimits
                Case 1
                    opiPreviewDisabled.Checked = True
                Case 2
                    opiCustom.Checked = True
                Case Else
                    opiNoLimits.Checked = True
            End Select
            txtUploadMaxPreviewSize.Text = If(CurrentRow.IsNull(txtUploadMaxPreviewSize.Tag.ToString), "", CurrentRow(txtUploadMaxPreviewSize.Tag.ToString))
            txtUploadMaxSize.Text = If(CurrentRow.IsNull(txtUploadMaxSize.Tag.ToString), "", CurrentRow(txtUploadMaxSize.Tag.ToString))
            xReturn = True
        Catch ex As Exception
            xReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.Tag = String.Empty
        End Try
        Return xReturn
    End Function

#Region "TextBox"
    ''' <summary>
    ''' One handler serves six text boxes and uses the sender's Tag as the column name. The trimmed
    ''' text is stored in the row, but the box itself keeps any surrounding spaces.
    ''' </summary>
    Private Sub txt_TextChanged(sender As Object, e As EventArgs) Handles txtCI.TextChanged, txtDS.TextChanged, txtServer.TextChanged, txtUsername.TextChanged, txtPassword.TextChanged, txtRemotePath.TextChanged
        If Me.Tag <> "!" Then
            Dim xtxt As TextBox = CType(sender, TextBox)
            Dim xText As String = xtxt.Text.Trim
            CurrentRow(xtxt.Tag.ToString) = xText
        End If
    End Sub
#End Region

#Region "ComboBox"
    Private Sub comProfileType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comProfileType.SelectedIndexChanged
        If Me.Tag <> "!" Then
            CurrentRow(comProfileType.Tag.ToString) = comProfileType.SelectedValue
        End If
    End Sub

    Private Sub opiGlobalScope_CheckedChanged(sender As Object, e As EventArgs) Handles opiGlobalScope.CheckedChanged
        ' The handler acts only when this option becomes checked. Unchecking is ignored because
        ' the other scope option's handler writes the new value.
        If Me.Tag <> "!" And opiGlobalScope.Checked Then
            CurrentRow(comGUIDP_Utente.Tag.ToString) = Guid.Empty
        End If
    End Sub

    Private Sub opiUserScope_CheckedChanged(sender As Object, e As EventArgs) Handles opiUserScope.CheckedChanged
        If Me.Tag <> "!" And opiUserScope.Checked Then
            ' When no user is selected, the first user is picked. That assignment raises
            ' comGUIDP_Utente_SelectedIndexChanged, which also writes the GUID, so the line below
            ' writes the same value a second time.
            If comGUIDP_Utente.SelectedIndex < 0 Then
                comGUIDP_Utente.SelectedIndex = 0
            End If
            CurrentRow(comGUIDP_Utente.Tag.ToString) = comGUIDP_Utente.SelectedValue
        End If
    End Sub

    Private Sub comGUIDP_Utente_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comGUIDP_Utente.SelectedIndexChanged
        If Me.Tag <> "!" Then
            ' Picking any user switches the scope to per-user, so the combo and the option never
            ' disagree once the form is loaded.
            opiUserScope.Checked = True
            CurrentRow(comGUIDP_Utente.Tag.ToString) = comGUIDP_Utente.SelectedValue
        End If
    End Sub

    Private Sub comProtocol_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comProtocol.SelectedIndexChanged
        ' The port is filled in only while the box is empty, so a port the user typed is kept when
        ' the protocol changes. For example, with an empty box and a protocol row whose Port is
        ' 22, txtPort becomes "22", and txtPort_TextChanged stores "22". The AndAlso also keeps
        ' bsProtocol from being read during construction.
        If txtPort.Text = String.Empty AndAlso Me.Tag <> "!" Then
            If bsProtocol.Current Is Nothing Then
                txtPort.Text = String.Empty
            Else
                Dim xPort As String = BaseApp.NotNull(bsProtocol.Current("Port"), String.Empty)
                txtPort.Text = xPort
            End If
        End If
        If Me.Tag <> "!" Then
            CurrentRow(comProtocol.Tag.ToString) = comProtocol.SelectedValue
        End If
    End Sub

    Private Sub comLogin_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comLogin.SelectedIndexChanged
        If Me.Tag <> "!" Then
            CurrentRow(comLogin.Tag.ToString) = comLogin.SelectedValue
        End If
        ' Username and password are editable only for embedded credentials. This line sits outside
        ' the flag check, so Sync's load also sets the enabled state.
        txtUsername.Enabled = (comLogin.SelectedValue = enLoginType.CredentialsEmbedded)
        txtPassword.Enabled = txtUsername.Enabled
    End Sub

    Private Sub comMaxChunks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comMaxChunks.SelectedIndexChanged
        If Me.Tag <> "!" Then
            ' The items are strings, so CInt converts the chosen item before it is stored as a
            ' number.
            CurrentRow(comMaxChunks.Tag.ToString) = CInt(comMaxChunks.SelectedItem)
        End If
    End Sub
#End Region

#Region "TextBox Numerici"
    Private Sub txtPort_TextChanged(sender As Object, e As EventArgs) Handles txtPort.TextChanged
        Dim xText As String = txtPort.Text.Trim
        ' Non-numeric text is stored as an empty string, but the box keeps what was typed. For
        ' example, "8o" leaves "8o" shown while the column gets "".
        If xText <> String.Empty AndAlso IsNumeric(xText) = False Then
            xText = String.Empty
        End If
        If Me.Tag <> "!" Then
            CurrentRow(txtPort.Tag.ToString) = xText
        End If
    End Sub

    Private Sub txtMaxTransfers_TextChanged(sender As Object, e As EventArgs) Handles txtMaxTransfers.TextChanged
        Dim xText As String = txtMaxTransfers.Text.Trim
        Dim xValue As Integer = -1
        If xText <> String.Empty Then
            ' The range check keeps CInt from overflowing. Invalid, negative or empty input yields
            ' -1. For example, "-3" gives -3, which is below 0, so the box is cleared; that nested
            ' TextChanged stores -1 as well. "12.6" rounds through CInt to 13.
            xValue = If(IsNumeric(xText) AndAlso Math.Abs(CDbl(xText)) <= Integer.MaxValue, CInt(xText), -1)
            If xValue < 0 Then
                txtMaxTransfers.Text = String.Empty
            End If
        End If
        If Me.Tag <> "!" Then
            CurrentRow(txtMaxTransfers.Tag.ToString) = xValue
        End If
    End Sub

    ''' <summary>
    ''' The three limit options share one pattern. Visibility always follows the checked option,
    ''' while flLimits is written only outside the load. Mode 0 hides both size fields.
    ''' </summary>
    Private Sub opiNoLimits_CheckedChanged(sender As Object, e As EventArgs) Handles opiNoLimits.CheckedChanged
        If opiNoLimits.Checked Then
            labUploadMaxPreviewSize.Visible = False
            txtUploadMaxPreviewSize.Visible = False
            labJunk01.Visible = False
            labUploadMaxSize.Visible = False
            txtUploadMaxSize.Visible = False
            labJunk02.Visible = False
            If Me.Tag <> "!" Then
                CurrentRow("flLimits") = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mode 1 hides the preview-size field and shows only the maximum upload size.
    ''' </summary>
    Private Sub opiPreviewDisabled_CheckedChanged(sender As Object, e As EventArgs) Handles opiPreviewDisabled.CheckedChanged
        If opiPreviewDisabled.Checked Then
            labUploadMaxPreviewSize.Visible = False
            txtUploadMaxPreviewSize.Visible = False
            labJunk01.Visible = False
            labUploadMaxSize.Visible = True
            txtUploadMaxSize.Visible = True
            labJunk02.Visible = True
            If Me.Tag <> "!" Then
                CurrentRow("flLimits") = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mode 2 shows both size fields.
    ''' </summary>
    Private Sub opiCustom_CheckedChanged(sender As Object, e As EventArgs) Handles opiCustom.CheckedChanged
        If opiCustom.Checked Then
            labUploadMaxPreviewSize.Visible = True
            txtUploadMaxPreviewSize.Visible = True
            labJunk01.Visible = True
            labUploadMaxSize.Visible = True
            txtUploadMaxSize.Visible = True
            labJunk02.Visible = True
            If Me.Tag <> "!" Then
                CurrentRow("flLimits") = 2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both size boxes store the trimmed text as typed. Unlike the port and transfer boxes, they do
    ''' no numeric check.
    ''' </summary>
    Private Sub txtUploadMaxPreviewSize_TextChanged(sender As Object, e As EventArgs) Handles txtUploadMaxPreviewSize.TextChanged
        If Me.Tag <> "!" Then
            CurrentRow(txtUploadMaxPreviewSize.Tag.ToString) = txtUploadMaxPreviewSize.Text.Trim
        End If
    End Sub

    Private Sub txtUploadMaxSize_TextChanged(sender As Object, e As EventArgs) Handles txtUploadMaxSize.TextChanged
        If Me.Tag <> "!" Then
            CurrentRow(txtUploadMaxSize.Tag.ToString) = txtUploadMaxSize.Text.Trim
        End If
    End Sub
#End Region


#Region "IAppWinStyle"
    ''' <summary>
    ''' Exposes panTitolo as the title area used by the IAppWinStyle styling.
    ''' </summary>
    ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property
#End Region

#Region " MSForm Like"
    ''' <summary>
    ''' The load flag is held through InitializeComponent and the combo bindings. Binding a combo's
    ''' DataSource can raise SelectedIndexChanged, and the handlers would otherwise index CurrentRow
    ''' before any row is assigned.
    ''' </summary>
    Sub New()
        Me.Tag = "!"
        InitializeComponent()
        ' In design mode, theming and lookup bindings are skipped, so bsProtocol stays Nothing.
        If Not BaseApp.DesignMode Then

            '** applica stile
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            '****************************************************************************************
            '* Profile types
            '****************************************************************************************
            bsProfileType = New BindingSource
            With bsProfileType
                .DataMember = "FileSharingProfileType"
                .DataSource = BaseApp.Current.LocaleDataSet
            End With
            With comProfileType
                .DisplayMember = "DS"
                .ValueMember = "ID"
                .DataSource = bsProfileType
            End With

            '****************************************************************************************
            '* Protocolli
            '****************************************************************************************
            bsProtocol = New BindingSource
            With bsProtocol
                .DataMember = "FileSharingProtocol"
                .DataSource = BaseApp.Current.LocaleDataSet
                ' Only protocols with flEnabled set are offered.
                .Filter = " flEnabled = True "
            End With
            With comProtocol
                .DisplayMember = "DS"
                .ValueMember = "ID"
                .DataSource = bsProtocol
            End With

            '****************************************************************************************
            '* Login Types
            '****************************************************************************************
            bsLogin = New BindingSource
            With bsLogin
                .DataMember = "FileSharingLogin"
                .DataSource = BaseApp.Current.LocaleDataSet
            End With
            With comLogin
                .DisplayMember = "DS"
                .ValueMember = "ID"
                .DataSource = bsLogin
            End With
        End If
        Me.Tag = String.Empty

    End Sub
#End Region

#Region " Navigazione Text (info) "

    ''' <summary>
    ''' Builds the help text shown in labJunk for the selected tab. Each string goes through
    ''' BaseApp.GetString, and an index other than 0 to 2 leaves only the heading line.
    ''' </summary>
    Private Sub T1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles T1.SelectedIndexChanged
        Dim xStr As String = BaseApp.GetString("Proprietà profilo di connessione") & " " & Environment.NewLine
        Select Case T1.SelectedIndex
            Case 0
                xStr &= BaseApp.GetString("Scheda ""Generale"": tipologia di profilo, ambito e protocollo di trasferimento utilizzato.")
            Case 1
                xStr &= BaseApp.GetString("Scheda ""Parametri di connessione"": nome o IP del server remoto ed eventuali credenziali richieste.")
            Case 2
                xStr &= BaseApp.GetString("Scheda ""Opzioni"": ulteriori opzioni sui limiti previsti dal profilo di connessione.")
        End Select
        labJunk.Text = xStr
    End Sub

#End Region


End Class
End Namespace
