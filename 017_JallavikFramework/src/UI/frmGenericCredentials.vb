' A Windows Forms dialog that asks for a user name and password. Its properties wrap the text
' boxes and the labJunk label, so callers can prefill values, lock the user name and read back
' what was typed. The constructor passes the controls to BaseApp.FixDefaultFont and applies the
' theme when one is available. panTitolo is the only control handed to the window-style interface.
Namespace Jallavik.Framework.UI
Public Class frmGenericCredentials
    Implements App.IAppWinStyle
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        App.BaseApp.FixDefaultFont(Me.Controls)
        ' The theme is applied only when the current application has a theme manager; otherwise
        ' the form keeps its designer look.
        If App.BaseApp.Current.ThemeMan IsNot Nothing Then
            App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If
    End Sub

    Public Property UserName As String
        Get
            Return Me.txtUserName.Text
        End Get
        Set(value As String)
            Me.txtUserName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this to True lets a caller show a fixed user name while still asking for the
    ''' password.
    ''' </summary>
    Public Property UserNameReadOnly As Boolean
        Get
            Return Me.txtUserName.ReadOnly
        End Get
        Set(value As Boolean)
            Me.txtUserName.ReadOnly = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return Me.txtPassword.Text
        End Get
        Set(value As String)
            Me.txtPassword.Text = value
        End Set
    End Property

    Public Property Prompt As String
        Get
            Return Me.labJunk.Text
        End Get
        Set(value As String)
            Me.labJunk.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Controlli su cui applicare lo stile di pagina.
    ''' </summary>
    ReadOnly Property TitleControls() As Control() Implements App.IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property
End Class
End Namespace
