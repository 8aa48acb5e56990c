' Authentication dialog that collects a user name and password and hands them to one of two
' activation paths. The legacy path raises StartCheckNdujaCredentials and then waits for the
' TasteSpicy engine's NdujaActivationCompleted event. The async path awaits the delegate set
' through NdujaActivationWithCredentialsAsyncDelegate. At most one of buOk_Click and
' buOkAsync_Click is wired to the OK button at a time, chosen by whether that delegate is set.
' WaitMode locks the inputs while a check runs, progress text arrives through the engine's
' OperationChanged event, and closing without an OK result asks the user through the application
' event manager and may raise AbortAsyncOperation.
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.UI.HtmlRenderer.WinForms
Imports Jallavik.Framework.UI.EasyRender

Namespace Nduja
''' <summary>
''' Finestra di autenticazione.
''' </summary>
''' <remarks></remarks>
Public Class frmRegistra : Implements IAppWinStyleWithGadgets, IAsyncNdujaActivationSupport

    ''' <summary>
    ''' The forgot-credentials link is shown on Load only when this is non-empty, and clicking the
    ''' link opens it only if it is still non-empty.
    ''' </summary>
    Private sLinkForgot As String = String.Empty   'Url per il recupero delle credenziali.
    Private boWasabiIsAllowed As Boolean = False   'Indica se è attivo WASABI.

    Private cTasteSpicy As absBaseSpicyGUI
    ''' <summary>
    ''' Backing value for WaitMode; FormClosing also reads it to choose which event code to generate
    ''' before asking the user.
    ''' </summary>
    Private boWaitMode As Boolean = False

    ''' <summary>
    ''' When non-null, the OK button runs buOkAsync_Click instead of the legacy buOk_Click; the
    ''' property setter does the swap.
    ''' </summary>
    Private deleNdujaActivationWithCredentialsAsyncDelegate As NdujaActivationWithCredentialsAsyncEventHandler(Of StartCheckNdujaCredentialsEventArgs) = Nothing

    ''' <summary>
    ''' Genera l'evento: Inizio controllo credenziali Nduja.
    ''' </summary>
    ''' <returns>Restituisce un valore logico. Quando è TRUE l'operazione non deve essere annullata</returns>
    ''' <remarks>Utilizzare i metodi dell'interfaccia IAsyncNdujaActivationSupport</remarks>
    <Obsolete("Utilizzare i metodi dell'interfaccia IAsyncNdujaActivationSupport")>
    Friend Function OnStartCheckNdujaCredentials() As Boolean
        ' With no subscribers this returns False, so buOk_Click treats a missing handler as a
        ' failed check and leaves wait mode.
        If (Me.Events.Item("StartCheckNdujaCredentials") IsNot Nothing) Then
            Dim e As New StartCheckNdujaCredentialsCancelEventArgs(UserName, txtPassword.Text)
            ' Cancel starts as True, so the check goes ahead only if some handler explicitly sets
            ' it to False; a handler that leaves it untouched makes this return False.
            e.Cancel = True
            RaiseEvent StartCheckNdujaCredentials(Me, e)
            Return Not e.Cancel
        End If
        Return False
    End Function

    ''' <summary>
    ''' Evento: Inizio controllo credenziali Nduja.
    ''' </summary>
    ''' <remarks>Utilizzare i metodi dell'interfaccia IAsyncNdujaActivationSupport</remarks>
    <Obsolete("Utilizzare i metodi dell'interfaccia IAsyncNdujaActivationSupport")>
    Public Custom Event StartCheckNdujaCredentials As StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs)
        AddHandler(value As StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs))
            ' Handlers live in the component's Events list under a string key; the first one is
            ' added with AddHandler, and later ones are combined into the stored delegate, which
            ' then overwrites the entry.
            Dim hEvent As StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs) = CType(Me.Events.Item("StartCheckNdujaCredentials"), StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs))
            If hEvent Is Nothing Then
                Me.Events.AddHandler("StartCheckNdujaCredentials", value)
                Return
            End If
            Me.Events.Item("StartCheckNdujaCredentials") = CType([Delegate].Combine(hEvent, value), StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs))
        End AddHandler
        RemoveHandler(value As StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs))
            Dim hEvent As StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs) = CType(Me.Events.Item("StartCheckNdujaCredentials"), StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs))
            If hEvent Is Nothing Then
                Me.Events.RemoveHandler("StartCheckNdujaCredentials", value)
                Return
            End If
            ' Delegate.Remove yields Nothing once the last handler is removed, which makes the
            ' Is-Nothing test in OnStartCheckNdujaCredentials fail.
            Me.Events.Item("StartCheckNdujaCredentials") = CType([Delegate].Remove(hEvent, value), StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs))
        End RemoveHandler
        RaiseEvent(sender As Object, e As StartCheckNdujaCredentialsCancelEventArgs)
            Dim hEvent As StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs) = CType(Me.Events.Item("StartCheckNdujaCredentials"), StartCheckNdujaCredentialsEventHandler(Of StartCheckNdujaCredentialsCancelEventArgs))
            If hEvent IsNot Nothing Then
                ' Every handler in the multicast list receives the same args object, so the last
                ' handler to write Cancel decides the outcome.
                hEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Genera l'evento: Cancelling an asynchronous operation.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function OnAbortAsyncOperation() As Boolean
        If (Me.Events.Item("AbortAsyncOperation") IsNot Nothing) Then
            Dim e As New CancelEventArgs()
            ' Unlike the credentials event, Cancel starts False here, so the abort goes ahead
            ' unless a subscriber vetoes it by setting Cancel to True.
            e.Cancel = False
            RaiseEvent AbortAsyncOperation(Me, e)
            Return Not e.Cancel
        End If
        ' With no subscribers the abort is allowed, so FormClosing leaves wait mode.
        Return True
    End Function

    ''' <summary>
    ''' Evento: Cancelling an asynchronous operation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event AbortAsyncOperation As EventHandler(Of CancelEventArgs)
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim hEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events.Item("AbortAsyncOperation"), EventHandler(Of CancelEventArgs))
            If hEvent Is Nothing Then
                Me.Events.AddHandler("AbortAsyncOperation", value)
                Return
            End If
            Me.Events.Item("AbortAsyncOperation") = CType([Delegate].Combine(hEvent, value), EventHandler(Of CancelEventArgs))
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim hEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events.Item("AbortAsyncOperation"), EventHandler(Of CancelEventArgs))
            If hEvent Is Nothing Then
                Me.Events.RemoveHandler("AbortAsyncOperation", value)
                Return
            End If
            Me.Events.Item("AbortAsyncOperation") = CType([Delegate].Remove(hEvent, value), EventHandler(Of CancelEventArgs))
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim hEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events.Item("AbortAsyncOperation"), EventHandler(Of CancelEventArgs))
            If hEvent IsNot Nothing Then
                hEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event


#Region " proprietà pubbliche "

    ''' <summary>
    ''' Logo.
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property TitleLogo As Image
        Get
            Return picIco.Image
        End Get
        Set(value As Image)
            picIco.Image = value
        End Set
    End Property

    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyleWithGadgets.TitleControls
        Get
            ' Only the title panel is handed to the style host as title area.
            Return {panTitolo}
        End Get
    End Property

    ''' <summary>
    ''' Messaggio di benvenuto.
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property Welcome As String
        Get
            Return labWelcome.Text
        End Get
        Set(value As String)
            labWelcome.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Nome utente.
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property UserName As String
        Get
            Return txtUsername.Text
        End Get
        Set(value As String)
            txtUsername.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Url per il recupero delle credenziali.
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property LinkForgot As String
        Get
            Return sLinkForgot
        End Get
        Set(value As String)
            sLinkForgot = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se è attivo WASABI.
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property WasabiIsAllowed As Boolean
        Get
            Return boWasabiIsAllowed
        End Get
        Set(value As Boolean)
            boWasabiIsAllowed = value
        End Set
    End Property

    ''' <summary>
    ''' Operzione in corso.
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property Operation As String
        Get
            Return labOperation.Text
        End Get
        Set(value As String)
            labOperation.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Motore grafico asincrono.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property TasteSpicy As absBaseSpicyGUI
        Get
            Return Me.cTasteSpicy
        End Get
        Protected Set(value As absBaseSpicyGUI)
            Me.cTasteSpicy = value
        End Set
    End Property

    ''' <summary>
    ''' Immagine della barra di attesa.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BarberBar As Image Implements IAppWinStyleWithGadgets.BarberBar
        Get
            Return picBarberBar.Image
        End Get
        Set(value As Image)
            picBarberBar.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Indica in wait mode.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Protected Overridable Property WaitMode As Boolean
        Get
            Return Me.boWaitMode
        End Get
        Set(value As Boolean)
            Me.boWaitMode = value
            ' Every input and link is disabled while waiting, and the barber panel is shown only
            ' then, so the user cannot start a second check mid-operation.
            Me.buOk.Enabled = Not Me.boWaitMode
            Me.txtUsername.Enabled = Not Me.boWaitMode
            Me.txtPassword.Enabled = Not Me.boWaitMode
            Me.panBarber.Visible = Me.boWaitMode
            Me.lnkForgot.Enabled = Not Me.boWaitMode
            Me.lnkProxy.Enabled = Not Me.boWaitMode
        End Set
    End Property

#End Region

#Region " eventi "

    Private Sub frmRegistra_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Mirrors the constructor, which attaches the engine handlers only when TasteSpicy is set;
        ' removing a click handler that was never attached has no effect.
        If (Not Me.TasteSpicy Is Nothing) Then
            RemoveHandler Me.TasteSpicy.NdujaActivationCompleted, AddressOf Me.TasteNduja_NdujaActivationCompleted
            RemoveHandler Me.TasteSpicy.OperationChanged, AddressOf Me.TasteNduja_OperationChanged
            RemoveHandler buOk.Click, AddressOf buOk_Click
            RemoveHandler buOk.Click, AddressOf buOkAsync_Click
        End If
    End Sub

    Private Sub frmRegistra_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' An OK result, set after a successful activation, lets the form close without asking the
        ' user.
        If (Me.DialogResult <> Windows.Forms.DialogResult.OK) Then
            If (Not Me.WaitMode) Then
                ' The event code generated depends on whether a check is running; Display then
                ' shows the queued event and returns the user's choice.
                BaseApp.Current.EventMan.Generate(88101)
            Else
                BaseApp.Current.EventMan.Generate(88102)
            End If
            Select Case BaseApp.Current.EventMan.Display()
                Case enMsgBoxResult.No
                    ' No keeps the dialog open and does nothing else.
                    e.Cancel = True
                    Return
                Case enMsgBoxResult.Cancel
                    e.Cancel = True
                    ' Cancel also keeps the dialog open but asks subscribers to abort the running
                    ' operation; wait mode ends only if no subscriber vetoes.
                    If (Me.OnAbortAsyncOperation()) Then
                        Me.WaitMode = False
                    End If
                Case Else
                    ' Any other answer lets the form close.
                    e.Cancel = False
            End Select
        End If
    End Sub

    Private Sub frmRegistra_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Without a recovery URL the link is hidden rather than left clickable.
        Me.lnkForgot.Visible = Not String.IsNullOrEmpty(Me.LinkForgot)
    End Sub

    Private Sub TasteNduja_OperationChanged(sender As Object, e As EventArgs(Of String))
        ' A non-empty message is shown as the current operation.
        If Not String.IsNullOrEmpty(e.Value) Then
            Me.Operation = e.Value
            ' A message with the "EX: " prefix also reveals the proxy settings link, which stays
            ' visible for the rest of the session.
            If e.Value.StartsWith("EX: ") Then
                Me.lnkProxy.Visible = True
            End If
        Else
            ' An empty message is the engine's signal that the operation ended, so the inputs are
            ' unlocked.
            Me.WaitMode = False
        End If
    End Sub

    Private Sub txt_TextChanged(sender As Object, e As EventArgs) Handles txtUsername.TextChanged, txtPassword.TextChanged
        ' Only the password is trimmed. For example, a password of "  " keeps OK disabled, while a
        ' user name of " " counts as filled.
        buOk.Enabled = (Not String.IsNullOrEmpty(Me.UserName)) AndAlso (Not String.IsNullOrEmpty(txtPassword.Text.Trim()))
    End Sub

    Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
        ' Uses the help file and keyword set up in the constructor; these are assigned only when a
        ' HelpPage entry exists, and otherwise the help button is hidden.
        Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
    End Sub

    Private Sub lnkForgot_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkForgot.LinkClicked
        If (Not String.IsNullOrEmpty(Me.LinkForgot)) Then
            ' Guarded again because LinkForgot can change after Load.
            BaseApp.OpenURL(Me.LinkForgot)
        End If
    End Sub

    Private Sub lnkProxy_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkProxy.LinkClicked
        Using f As New frmProxySettings
            f.ShowDialog(Me)
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' The engine argument is only read and stored, never reassigned, so the caller's variable is
    ''' left as it was.
    ''' </summary>
    Public Sub New(ByRef cTasteSpicyNEW As absBaseSpicyGUI)
        Me.InitializeComponent()
        Me.TasteSpicy = cTasteSpicyNEW
        ' The welcome label's stylesheet, image and link events are forwarded to the engine only
        ' when it implements the HTML render event interface.
        If (Not Me.TasteSpicy Is Nothing) AndAlso (TypeOf Me.TasteSpicy Is IBaseHtmlRenderEventSupport) Then
            Dim hRender As IBaseHtmlRenderEventSupport = DirectCast(Me.TasteSpicy, IBaseHtmlRenderEventSupport)
            AddHandler Me.labWelcome.StylesheetLoad, AddressOf hRender.OnStylesheetLoad
            AddHandler Me.labWelcome.ImageLoad, AddressOf hRender.OnImageLoad
            AddHandler Me.labWelcome.LinkClicked, AddressOf hRender.OnLinkClicked
        End If
        ' Runtime-only setup. In the designer the title, theme, engine handlers and help lookup
        ' are all skipped.
        If (Not BaseApp.DesignMode) Then
            BaseApp.FixDefaultFont(Me.Controls)
            Me.Text &= " - " & BaseApp.Current.WindowsTitle
            ' Fills the {0} placeholder with the application's public name only when the
            ' placeholder is present, so a text without one is left unchanged.
            If Me.labJunk.Text.Contains("{0}") Then Me.labJunk.Text = String.Format(Me.labJunk.Text, BaseApp.Current.PublicName)
            If (BaseApp.Current.ThemeMan IsNot Nothing) Then
                Me.Icon = BaseApp.Current.ThemeMan.ApplicationIcon(ApplicationUIElement.Default)
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If
            If (Not Me.TasteSpicy Is Nothing) Then AddHandler Me.TasteSpicy.NdujaActivationCompleted, AddressOf Me.TasteNduja_NdujaActivationCompleted
            If (Not Me.TasteSpicy Is Nothing) Then AddHandler Me.TasteSpicy.OperationChanged, AddressOf Me.TasteNduja_OperationChanged
            ' The legacy click handler is the default; setting
            ' NdujaActivationWithCredentialsAsyncDelegate later replaces it.
            If (Not Me.TasteSpicy Is Nothing) Then AddHandler buOk.Click, AddressOf buOk_Click
            ' The help key is "HelpPage." plus the form's Name; for a form named frmRegistra it is
            ' "HelpPage.frmRegistra".
            Dim s As Object = BaseApp.Current.GlobalObject("HelpPage." & Me.Name)
            If (s IsNot Nothing) Then
                hlpProv.HelpNamespace = BaseApp.HelpFile
                hlpProv.SetHelpKeyword(Me, s.ToString())
                hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                hlpProv.SetShowHelp(Me, True)
                buHelp.Visible = True
            Else
                buHelp.Visible = False
            End If
        End If
    End Sub

    Public Overridable Property NdujaActivationWithCredentialsAsyncDelegate As NdujaActivationWithCredentialsAsyncEventHandler(Of StartCheckNdujaCredentialsEventArgs) Implements IAsyncNdujaActivationSupport.NdujaActivationWithCredentialsAsyncDelegate
        Protected Get
            Return Me.deleNdujaActivationWithCredentialsAsyncDelegate
        End Get
        Set(value As NdujaActivationWithCredentialsAsyncEventHandler(Of StartCheckNdujaCredentialsEventArgs))
            Me.deleNdujaActivationWithCredentialsAsyncDelegate = value
            ' Both handlers are removed before one is added back, so setting the property
            ' repeatedly never stacks duplicate handlers on the OK button.
            RemoveHandler buOk.Click, AddressOf buOk_Click
            RemoveHandler buOk.Click, AddressOf buOkAsync_Click
            If Me.deleNdujaActivationWithCredentialsAsyncDelegate IsNot Nothing Then
                AddHandler buOk.Click, AddressOf buOkAsync_Click
            Else
                AddHandler buOk.Click, AddressOf buOk_Click
            End If
        End Set
    End Property

    <Obsolete("Utilizzare i metodi dell'interfaccia IAsyncNdujaActivationSupport")>
    Private Sub buOk_Click(sender As Object, e As EventArgs)
        ' Wait mode is entered before raising the event, and on success it stays on until the
        ' engine reports completion or an empty operation message.
        Me.WaitMode = True
        If (Not Me.OnStartCheckNdujaCredentials()) Then
            Me.WaitMode = False
            ' Shows whatever event the failed check queued in the event manager.
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    <Obsolete("Utilizzare i metodi dell'interfaccia IAsyncNdujaActivationSupport")>
    Private Sub TasteNduja_NdujaActivationCompleted(sender As Object, e As EventArgs)
        ' Setting DialogResult on a modal form closes it, and the OK result makes FormClosing skip
        ' the confirmation prompt.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Async Sub, so exceptions must be handled here; nothing above the click handler can observe
    ''' them.
    ''' </summary>
    Private Async Sub buOkAsync_Click(sender As Object, e As EventArgs)
        Me.WaitMode = True
        Dim boResult As Boolean = False
        Try
            ' The UI thread stays responsive during the await, but WaitMode keeps the inputs
            ' disabled.
            boResult = Await Me.OnNdujaActivationWithCredentialsAsync()
        Catch ex As Exception
            boResult = False
            ' The exception is forwarded to the engine as an operation change so that it can
            ' report it, and the result counts as a failure.
            If (Not Me.TasteSpicy Is Nothing) Then Me.TasteSpicy.OnOperationChanged(ex)
        Finally
            ' Wait mode ends whatever the outcome, and the dialog closes with OK only when the
            ' delegate returned True.
            Me.WaitMode = False
            If boResult Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
            ' Display runs after both success and failure, showing any event queued during the
            ' check.
            BaseApp.Current.EventMan.Display()
        End Try
    End Sub

    Protected Async Function OnNdujaActivationWithCredentialsAsync() As Task(Of Boolean) Implements IAsyncNdujaActivationSupport.OnNdujaActivationWithCredentialsAsync
        If (Me.NdujaActivationWithCredentialsAsyncDelegate IsNot Nothing) Then
            ' The password is passed untrimmed, even though the enable check in txt_TextChanged
            ' trims it.
            Dim e As New StartCheckNdujaCredentialsEventArgs(Me.UserName, Me.txtPassword.Text)
            Return Await Me.NdujaActivationWithCredentialsAsyncDelegate.Invoke(Me, e)
        End If
        ' Without a delegate there is nothing to await, and the activation counts as failed.
        Return False
    End Function

End Class
End Namespace
