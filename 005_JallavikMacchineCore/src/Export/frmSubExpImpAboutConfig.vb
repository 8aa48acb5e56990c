' The window that shows the settings of the transfer, those of the file or command (GlobalScope) and those of the
' user (UserScope), and returns the ones the user keeps (SelectedScope). The export and import windows of machines,
' norms and collections open it through their "configuration" button.

''' <summary>
''' Chooses the settings of an export or import: one of the two scopes, and in it the settings to apply.
''' </summary>
Public Class frmSubExpImpAboutConfig
    Inherits System.Windows.Forms.Form

    Private ReadOnly dicGlobalScope As New Dictionary(Of String, String)
    Private ReadOnly dicUserScope As New Dictionary(Of String, String)
    Private dicSelectedScope As New Dictionary(Of String, String)

    Private ReadOnly labTitle As New Label With {.Dock = DockStyle.Top, .Height = 40, .Padding = New Padding(6)}
    Private ReadOnly opiGlobal As New RadioButton With {.AutoSize = True, .Checked = True}
    Private ReadOnly opiUser As New RadioButton With {.AutoSize = True}
    Private ReadOnly lvwConfig As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .CheckBoxes = True, .FullRowSelect = True}
    Private ReadOnly buOK As New Button With {.DialogResult = DialogResult.OK}
    Private ReadOnly buCancel As New Button With {.DialogResult = DialogResult.Cancel}

    Public Sub New()
        Dim sTitle As String = Framework.App.BaseApp.GetString("{0}: scegliere le impostazioni da {1} (quelle del file, o quelle dell'utente) con i dati {2} il file.")
        Me.TitleWin = sTitle
        Me.Text = Framework.App.BaseApp.GetString("Configurazione")
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(560, 400)
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False

        opiGlobal.Text = Framework.App.BaseApp.GetString("Impostazioni del file")
        opiUser.Text = Framework.App.BaseApp.GetString("Impostazioni dell'utente")
        lvwConfig.Columns.Add(Framework.App.BaseApp.GetString("Impostazione"), 260)
        lvwConfig.Columns.Add(Framework.App.BaseApp.GetString("Valore"), 260)
        buOK.Text = Framework.App.BaseApp.GetString("OK")
        buCancel.Text = Framework.App.BaseApp.GetString("Annulla")

        Dim panScope As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
        panScope.Controls.AddRange(New Control() {opiGlobal, opiUser})
        Dim panButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        panButtons.Controls.AddRange(New Control() {buCancel, buOK})
        Me.Controls.Add(lvwConfig)
        Me.Controls.Add(panScope)
        Me.Controls.Add(labTitle)
        Me.Controls.Add(panButtons)
        Me.AcceptButton = buOK
        Me.CancelButton = buCancel

        AddHandler opiGlobal.CheckedChanged, Sub(sender As Object, e As EventArgs) priFillList()
        AddHandler Me.Load, Sub(sender As Object, e As EventArgs)
                                labTitle.Text = Me.TitleWin
                                ' With no settings of the file, the user's are offered first.
                                If dicGlobalScope.Count = 0 AndAlso dicUserScope.Count > 0 Then opiUser.Checked = True
                                priFillList()
                            End Sub
        AddHandler Me.FormClosing, AddressOf priFormClosing
    End Sub

    ''' <summary>The text shown above the list; a format string that the callers fill with the button text and the two verbs.</summary>
    Public Property TitleWin As String

    ''' <summary>The settings of the file or command, by name.</summary>
    Public ReadOnly Property GlobalScope As Dictionary(Of String, String)
        Get
            Return dicGlobalScope
        End Get
    End Property

    ''' <summary>The settings of the current user, by name.</summary>
    Public ReadOnly Property UserScope As Dictionary(Of String, String)
        Get
            Return dicUserScope
        End Get
    End Property

    ''' <summary>When True, the settings of the chosen scope left unchecked are returned with an empty value (the import clears them).</summary>
    Public Property SetUnCheckAsStringEmpty As Boolean

    ''' <summary>After OK: the checked settings of the chosen scope (and, with SetUnCheckAsStringEmpty, the unchecked ones, empty).</summary>
    Public ReadOnly Property SelectedScope As Dictionary(Of String, String)
        Get
            Return dicSelectedScope
        End Get
    End Property

    Private Sub priFillList()
        Dim dicScope As Dictionary(Of String, String) = If(opiGlobal.Checked, dicGlobalScope, dicUserScope)
        lvwConfig.BeginUpdate()
        lvwConfig.Items.Clear()
        For Each kv As KeyValuePair(Of String, String) In dicScope
            Dim item As New ListViewItem(New String() {kv.Key, kv.Value}) With {.Checked = True, .Tag = kv.Key}
            lvwConfig.Items.Add(item)
        Next
        lvwConfig.EndUpdate()
    End Sub

    Private Sub priFormClosing(sender As Object, e As FormClosingEventArgs)
        If Me.DialogResult <> DialogResult.OK Then Return
        Dim dicScope As Dictionary(Of String, String) = If(opiGlobal.Checked, dicGlobalScope, dicUserScope)
        Dim dicResult As New Dictionary(Of String, String)
        For Each item As ListViewItem In lvwConfig.Items
            Dim sKey As String = CStr(item.Tag)
            If item.Checked Then
                dicResult(sKey) = dicScope(sKey)
            ElseIf SetUnCheckAsStringEmpty Then
                dicResult(sKey) = String.Empty
            End If
        Next
        dicSelectedScope = dicResult
    End Sub

End Class
