' Collects registration details for the product in a two-step wizard form and checks the unlock
' code that the user types. Company name and contact are copied between text boxes and fields when
' their page is left or shown. The unlock code is joined from four text boxes, or filled in from
' the clipboard, and is then accepted only if a handler of the CheckWasabiCode event clears
' Cancel. The finish page shows the access code, the unlock code and the subscription description
' inserted into its text.
Imports System.ComponentModel

Namespace Jallavik.Framework.Wasabi
Public Class frmRegistra


#Region " Fields "
    ''' <summary>
    ''' Set only when the unlock page is left with Next, by joining the four boxes with dashes, and
    ''' exposed read-only through CodiceWasabi.
    ''' </summary>
    Private sCodiceWasabi As String = String.Empty
    Private sNominativo As String = String.Empty
    Private sRagioneSociale As String = String.Empty
    Private sCodiceAccesso As String = String.Empty
    Private sCodiceProdotto As String = String.Empty
    Private sDescrizioneAbbonamento As String = String.Empty
#End Region


#Region " Constructor "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Fix dei font di default
        Jallavik.Framework.App.BaseApp.FixDefaultFont(Me.Controls)

        'Modifica il titolo del form aggiungendo anche il titolo fisso nella configurazione dell'applicazione corrente.
        Me.Text &= " - " & Jallavik.Framework.App.BaseApp.Current.WindowsTitle

        'Imposta il file della guida
        hlpProv.HelpNamespace = Jallavik.Framework.App.BaseApp.HelpFile

        ' A product code starting with "ADR" selects its own help topic and header image, and any
        ' other code falls back to the second pair. Both wizard headers then share the one image.
        If Jallavik.Framework.App.BaseApp.Current.ProductInternalCode.StartsWith("ADR") Then
            hlpProv.SetHelpKeyword(Me, "adr6_Installazione_Attiva.htm")
            hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
            hlpProv.SetShowHelp(Me, True)
            Me.heaStep1.Image = My.Resources.pigs55ADR
        Else
            hlpProv.SetHelpKeyword(Me, "cem4_Installazione_Attiva.htm")
            hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
            hlpProv.SetShowHelp(Me, True)
            Me.heaStep1.Image = My.Resources.pigs55CEM
        End If
        Me.heaStep2.Image = Me.heaStep1.Image

        Me.wizMain.HelpVisible = True
    End Sub
#End Region


#Region " Properties "
    Public ReadOnly Property CodiceWasabi() As String
        Get
            Return sCodiceWasabi
        End Get
    End Property

    Public Property Nominativo() As String
        Get
            Return sNominativo
        End Get
        Set(ByVal Value As String)
            sNominativo = Value
        End Set
    End Property

    Public Property RagioneSociale() As String
        Get
            Return sRagioneSociale
        End Get
        Set(ByVal Value As String)
            sRagioneSociale = Value
        End Set
    End Property

    Public Property CodiceAccesso() As String
        Get
            Return sCodiceAccesso
        End Get
        Set(ByVal Value As String)
            sCodiceAccesso = Value
        End Set
    End Property

    Public Property CodiceProdotto() As String
        Get
            Return sCodiceProdotto
        End Get
        Set(ByVal Value As String)
            sCodiceProdotto = Value
        End Set
    End Property

    Public Property DescrizioneAbbonamento() As String
        Get
            Return sDescrizioneAbbonamento
        End Get
        Set(ByVal Value As String)
            sDescrizioneAbbonamento = Value
        End Set
    End Property
#End Region


#Region " Wizard Pages "
    ''' <summary>
    ''' Handles both Next and Back, so text typed here is kept even when the user steps backwards.
    ''' The Show handler below writes it back into the boxes.
    ''' </summary>
    Private Sub pagDatiAzienda_Close(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Wizard.PageEventArgs) Handles pagDatiAzienda.CloseFromNext, pagDatiAzienda.CloseFromBack
        Me.Nominativo = txtNome.Text
        Me.RagioneSociale = txtRagioneSociale.Text
    End Sub
    Private Sub pagDatiAzienda_Show(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pagDatiAzienda.ShowFromBack, pagDatiAzienda.ShowFromNext
        Me.txtNome.Text = Me.Nominativo
        Me.txtRagioneSociale.Text = Me.RagioneSociale
    End Sub

    Private Sub pagCodiceSblocco_CloseFromNext(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Wizard.PageEventArgs) Handles pagCodiceSblocco.CloseFromNext
        ' Four groups of four characters give a 19-character code. For example "ABCD", "EFGH",
        ' "IJKL" and "MNOP" become "ABCD-EFGH-IJKL-MNOP".
        Me.sCodiceWasabi = txtWasabi01.Text & "-" & txtWasabi02.Text & "-" & _
                        txtWasabi03.Text & "-" & txtWasabi04.Text
        If Not OnCheckWasabiCode() Then
            ' Pointing the page target back at this page keeps the user here when the check fails.
            e.Page = pagCodiceSblocco
        End If
    End Sub
    Private Sub pagCodiceSblocco_Show(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pagCodiceSblocco.ShowFromBack, pagCodiceSblocco.ShowFromNext
        Me.txtCodiceProdotto.Text = Me.CodiceProdotto
        Me.txtCodiceAccesso.Text = Me.CodiceAccesso
        ' The boxes are emptied on every show, which also lets the Activated handler paste a code
        ' from the clipboard again, since it only fills empty boxes.
        Me.txtWasabi01.Text = String.Empty
        Me.txtWasabi02.Text = String.Empty
        Me.txtWasabi03.Text = String.Empty
        Me.txtWasabi04.Text = String.Empty

        If Me.txtWasabi01.CanFocus Then Me.txtWasabi01.Focus()
    End Sub

    Private Sub pagMainFinish_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles pagMainFinish.ShowFromNext
        ' Cancel and Back are turned off once the code has been accepted.
        Me.wizMain.CancelEnabled = False
        Me.wizMain.BackEnabled = False
        Dim sInfo As String = _
            App.BaseApp.GetString("Codice di accesso") & ": " & Me.CodiceAccesso & _
            Environment.NewLine & _
            App.BaseApp.GetString("Codice di sblocco") & ": " & Me.CodiceWasabi & Environment.NewLine & Environment.NewLine & _
            Me.DescrizioneAbbonamento
        ' PageText must hold a {0} placeholder. After this call the placeholder is replaced by the
        ' built text.
        Me.infoFinish.PageText = String.Format(Me.infoFinish.PageText, sInfo)
    End Sub
#End Region


#Region " Events "
    Private Sub wizMain_HelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizMain.HelpButtonClicked
        Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
    End Sub

    Private Sub frmRegistra_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' The clipboard is only read when all four boxes are empty, so a code the user has
            ' started typing is never overwritten.
            If Me.txtWasabi01.Text & Me.txtWasabi02.Text & Me.txtWasabi03.Text & Me.txtWasabi04.Text = String.Empty AndAlso _
                My.Computer.Clipboard.ContainsText Then
                Dim s As String = My.Computer.Clipboard.GetText
                ' "?" in Like matches any single character, so this accepts any
                ' four-four-four-four text with dashes. Text equal to the access code is skipped
                ' so that copying the access code does not fill the unlock boxes with it. The
                ' Substring offsets 0, 5, 10 and 15 skip each dash.
                If s.Length = 19 AndAlso s <> txtCodiceAccesso.Text AndAlso _
                  s Like "????-????-????-????" Then
                    Me.txtWasabi01.Text = s.Substring(0, 4)
                    Me.txtWasabi02.Text = s.Substring(5, 4)
                    Me.txtWasabi03.Text = s.Substring(10, 4)
                    Me.txtWasabi04.Text = s.Substring(15, 4)
                End If
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the first three boxes are handled, so a full fourth box keeps the focus. Focus moves
    ''' only when the box that has focus reaches its MaxLength, so text set from code does not move
    ''' it.
    ''' </summary>
    Private Sub txtWasabi_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWasabi01.TextChanged, txtWasabi02.TextChanged, txtWasabi03.TextChanged
        Dim t As TextBox = DirectCast(sender, TextBox)
        If (t.Text.Length = t.MaxLength) And t.Focused Then
            If Object.ReferenceEquals(t, txtWasabi01) Then
                Me.txtWasabi02.Focus()
            ElseIf Object.ReferenceEquals(t, txtWasabi02) Then
                Me.txtWasabi03.Focus()
            ElseIf Object.ReferenceEquals(t, txtWasabi03) Then
                Me.txtWasabi04.Focus()
            End If
        End If
    End Sub
#End Region


#Region " Protected Events "
    ''' <summary>
    ''' Handlers are stored in the component's Events list under the key "CheckWasabiCode" instead
    ''' of a backing delegate field. Adding combines the new handler with any delegate already
    ''' stored.
    ''' </summary>
    Public Custom Event CheckWasabiCode As EventHandler(Of CancelEventArgs)
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim h As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("CheckWasabiCode"), EventHandler(Of CancelEventArgs))
            If h Is Nothing Then
                Me.Events.AddHandler("CheckWasabiCode", value)
            Else
                Me.Events("CheckWasabiCode") = DirectCast(System.Delegate.Combine(h, value), EventHandler(Of CancelEventArgs))
            End If
        End AddHandler

        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim h As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("CheckWasabiCode"), EventHandler(Of CancelEventArgs))
            If h Is Nothing Then
                Me.Events.RemoveHandler("CheckWasabiCode", value)
            Else
                Me.Events("CheckWasabiCode") = DirectCast(System.Delegate.Remove(h, value), EventHandler(Of CancelEventArgs))
            End If
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim h As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("CheckWasabiCode"), EventHandler(Of CancelEventArgs))
            If h IsNot Nothing Then
                ' Every handler runs in turn on the same CancelEventArgs, so the Cancel value left
                ' by the last one decides the result.
                h.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns True only when a handler is attached and the handlers leave Cancel set to False.
    ''' Cancel starts as True, so a handler that does nothing rejects the code, and with no handler
    ''' the code is always rejected.
    ''' </summary>
    Friend Function OnCheckWasabiCode() As Boolean
        If Not Me.Events("CheckWasabiCode") Is Nothing Then
            Dim e As New CancelEventArgs
            e.Cancel = True

            RaiseEvent CheckWasabiCode(Me, e)

            Return Not e.Cancel
        Else
            Return False
        End If
    End Function
#End Region

End Class
End Namespace
