' Shows a custom message box whose buttons, icon and default button are decoded from 4-bit groups
' of a style value, and reports the chosen result through DialogResult or a callback delegate. The
' caller sets the properties before the form loads, because the Load handler runs priDisplay once:
' it fills button texts, picks icons, shows or hides up to three buttons and two extra links, then
' centres the buttons with priPosizionaPulsanti. Error and warning styles expose links that write
' a diagnostic dump to a text file and then either mail it through MAPI or open it. Links in the
' prompt can run an authorization delegate or show details in a secondary form.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Users
Imports My
Imports Microsoft

Namespace Jallavik.Framework.App
Public Class frmMsgBox

    ''' <summary>
    ''' Backing fields for the public properties. priDisplay reads them only once, during Load, so
    ''' values set after the form is shown have no visible effect.
    ''' </summary>
    Private sPrompt As String = String.Empty
    Private sTitleWIN As String = String.Empty
    Private sTitlePrompt As String = String.Empty
    Private iButtons As enMsgBoxStyle = enMsgBoxStyle.ApplicationModal
    Private iReturns As enMsgBoxResult = enMsgBoxResult.Ok
    ''' <summary>
    ''' Callback for non-modal use: when set, button clicks and closing with the window X report
    ''' IDRif and a result through it instead of relying only on DialogResult.
    ''' </summary>
    Private deleAction As deleEventDisplayAsyncronous = Nothing
    Private iIDRif As Integer = 0
    Private sButtonText0 As String = String.Empty
    Private sButtonText1 As String = String.Empty
    Private sButtonText2 As String = String.Empty
    ''' <summary>
    ''' When not Nothing, each icon style switches to its secure image and matching severity icon,
    ''' and this object is passed to any authorization delegate found in a prompt link.
    ''' </summary>
    Private cSecurityAuthorization As clAutorizzazioneUtente = Nothing

#Region "Properties"

    ''' <summary>
    ''' Every property carries these attributes, so the designer neither shows nor serializes it;
    ''' values come only from code at run time.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Prompt As String
        Get
            Return Me.sPrompt
        End Get
        Set(ByVal value As String)
            Me.sPrompt = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property TitleWIN As String
        Get
            Return Me.sTitleWIN
        End Get
        Set(ByVal value As String)
            Me.sTitleWIN = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property TitlePrompt As String
        Get
            Return Me.sTitlePrompt
        End Get
        Set(ByVal value As String)
            Me.sTitlePrompt = value
        End Set
    End Property

    ''' <summary>
    ''' Bit-combined style: priDisplay splits it into six 4-bit groups, with button set, icon,
    ''' default button and extra flags in separate groups.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Buttons As enMsgBoxStyle
        Get
            Return Me.iButtons
        End Get
        Set(ByVal value As enMsgBoxStyle)
            Me.iButtons = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Returns As enMsgBoxResult
        Get
            Return Me.iReturns
        End Get
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Action As deleEventDisplayAsyncronous
        Get
            Return Me.deleAction
        End Get
        Set(ByVal value As deleEventDisplayAsyncronous)
            Me.deleAction = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property IDRif As Integer
        Get
            Return Me.iIDRif
        End Get
        Set(ByVal value As Integer)
            Me.iIDRif = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ButtonText0 As String
        Get
            Return Me.sButtonText0
        End Get
        Set(ByVal value As String)
            Me.sButtonText0 = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ButtonText1 As String
        Get
            Return Me.sButtonText1
        End Get
        Set(ByVal value As String)
            Me.sButtonText1 = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ButtonText2 As String
        Get
            Return Me.sButtonText2
        End Get
        Set(ByVal value As String)
            Me.sButtonText2 = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SecurityAuthorization As clAutorizzazioneUtente
        Get
            Return Me.cSecurityAuthorization
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            Me.cSecurityAuthorization = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Builds the visible dialog from the properties. It loads prompt links, scans six nibble
    ''' groups of Buttons, assigns text and a result to each button, then positions the buttons and
    ''' toggles the dump links.
    ''' </summary>
    Private Sub priDisplay()
        ' Local array mapping button index 0..2 to the result that button returns; entries a
        ' button set does not use keep the enum default.
        Dim iReturns(2) As enMsgBoxResult
        Dim iStyle() As Integer = New Integer(5) {}
        Dim iDefIndex As Integer = 0
        Dim iStyleCleaned As enMsgBoxStyle = Me.Buttons
        Dim bIconaErrore As Boolean = False
        Dim bCommandouExtraInfo As Boolean = False

        'Reimposta gli stili dell'oggetto di comando.
        iStyle(0) = &HF
        iStyle(1) = &HF0
        iStyle(2) = &HF00
        iStyle(3) = &HF000
        iStyle(4) = &HF0000
        iStyle(5) = &HF00000

        ' The prompt label is a LinkLabel, so its text is set before links are added; link ranges
        ' refer to positions in this text.
        Me.labPrompt.Text = Me.Prompt

        'Carico i link nel prompt
        Try

            'Valorizza i link aggiuntivi nella proprietà prompt
            If BaseApp.Current.EventMan.LinkPara IsNot Nothing AndAlso BaseApp.Current.EventMan.LinkPara.Count > 0 Then

                'Quanti link ho già?
                Dim iTaken As Integer = Me.labPrompt.Links.Count
                ' Copies shared links from the application's event manager into the prompt,
                ' counting links already present, and stops once 31 are in place.
                For Each lnk As LinkLabel.Link In BaseApp.Current.EventMan.LinkPara

                    'Per essere sicuro di evitare problemi, accetto dei numeri di alias sotto un determinato numero
                    If iTaken >= 31 Then Exit For
                    ' Links.Add can throw, for example when a range overlaps an existing link. The
                    ' Catch below then clears all links, including those already in the label, so
                    ' the prompt shows as plain text.
                    Me.labPrompt.Links.Add(lnk)
                    iTaken = iTaken + 1

                Next

            End If


        Catch ex As Exception

            'Cancello eventuali link non funzionanti
            Me.labPrompt.Links.Clear()

        End Try

        Me.labTitle.Text = Me.TitlePrompt
        Me.Text = Me.TitleWIN

        'Esegue un ciclo per ottenere una stringa con un pulsante di comando 
        'per ogni gruppo di bit.
        For iCounter As Integer = 0 To 5

            'Per ottenere il corrispondente valore numerico, esegue le seguenti operazioni:
            iStyleCleaned = CType(Me.iButtons And iStyle(iCounter), enMsgBoxStyle)

            ' Each masked value is compared against named styles. Any value that matches none of
            ' them falls to Case Else, which acts by group index instead.
            Select Case iStyleCleaned

                Case enMsgBoxStyle.OkCancel
                    ' Default texts are applied only when the caller left a text empty, so custom
                    ' captions survive. Unused slots are cleared so the matching button is hidden
                    ' later.
                    If Me.ButtonText0 = String.Empty Then
                        Me.ButtonText0 = BaseApp.GetString("OK")
                    End If
                    If Me.ButtonText1 = String.Empty Then
                        Me.ButtonText1 = BaseApp.GetString("Annulla")
                    End If
                    Me.ButtonText2 = String.Empty

                    iReturns(0) = enMsgBoxResult.Ok
                    iReturns(1) = enMsgBoxResult.Cancel

                Case enMsgBoxStyle.AbortRetryIgnore
                    If Me.ButtonText0 = String.Empty Then
                        Me.ButtonText0 = BaseApp.GetString("In&terrompi")
                    End If
                    If Me.ButtonText1 = String.Empty Then
                        Me.ButtonText1 = BaseApp.GetString("&Riprova")
                    End If
                    If Me.ButtonText2 = String.Empty Then
                        Me.ButtonText2 = BaseApp.GetString("&Ignora")
                    End If

                    iReturns(0) = enMsgBoxResult.Abort
                    iReturns(1) = enMsgBoxResult.Retry
                    iReturns(2) = enMsgBoxResult.Ignore

                Case enMsgBoxStyle.YesNoCancel
                    If Me.ButtonText0 = String.Empty Then
                        Me.ButtonText0 = BaseApp.GetString("&Sì")
                    End If
                    If Me.ButtonText1 = String.Empty Then
                        Me.ButtonText1 = BaseApp.GetString("&No")
                    End If
                    If Me.ButtonText2 = String.Empty Then
                        Me.ButtonText2 = BaseApp.GetString("Annulla")
                    End If

                    iReturns(0) = enMsgBoxResult.Yes
                    iReturns(1) = enMsgBoxResult.No
                    iReturns(2) = enMsgBoxResult.Cancel

                Case enMsgBoxStyle.YesNo
                    If Me.ButtonText0 = String.Empty Then
                        Me.ButtonText0 = BaseApp.GetString("&Sì")
                    End If
                    If Me.ButtonText1 = String.Empty Then
                        Me.ButtonText1 = BaseApp.GetString("&No")
                    End If
                    Me.ButtonText2 = String.Empty

                    iReturns(0) = enMsgBoxResult.Yes
                    iReturns(1) = enMsgBoxResult.No

                Case enMsgBoxStyle.RetryCancel
                    If Me.ButtonText0 = String.Empty Then
                        Me.ButtonText0 = BaseApp.GetString("&Riprova")
                    End If
                    If Me.ButtonText1 = String.Empty Then
                        Me.ButtonText1 = BaseApp.GetString("Annulla")
                    End If
                    Me.ButtonText2 = String.Empty

                    iReturns(0) = enMsgBoxResult.Retry
                    iReturns(1) = enMsgBoxResult.Cancel

                ' Icon styles set both the picture box image and the window icon. bIconaErrore
                ' shows the mail-dump link, and bCommandouExtraInfo shows the open-dump link.
                Case enMsgBoxStyle.Critical
                    If Me.SecurityAuthorization Is Nothing Then
                        Me.picIcon.Image = My.Resources.msg03critical
                        Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.Critical)
                    Else
                        Me.picIcon.Image = My.Resources.msg03secure
                        Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.DBGCritical)
                    End If
                    bIconaErrore = True
                    bCommandouExtraInfo = True

                Case enMsgBoxStyle.Question
                    If Me.SecurityAuthorization Is Nothing Then
                        Me.picIcon.Image = My.Resources.msg01question
                        Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.Question)
                    Else
                        Me.picIcon.Image = My.Resources.msg01secure
                        Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.None)
                    End If
                    bIconaErrore = False
                    bCommandouExtraInfo = False

                Case enMsgBoxStyle.Exclamation
                    If Me.SecurityAuthorization Is Nothing Then
                        Me.picIcon.Image = My.Resources.msg02warning
                        Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.Warning)
                    Else
                        Me.picIcon.Image = My.Resources.msg02secure
                        Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.DBGWarning)
                    End If
                    bIconaErrore = False
                    bCommandouExtraInfo = True

                Case enMsgBoxStyle.Information
                    If Me.SecurityAuthorization Is Nothing Then
                        Me.picIcon.Image = My.Resources.msg00info
                        Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.Info)
                    Else
                        Me.picIcon.Image = My.Resources.msg00secure
                        Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.DBGInfo)
                    End If
                    bIconaErrore = False
                    bCommandouExtraInfo = False

                ' Fatal style ignores SecurityAuthorization and always uses the fatal image, with
                ' both dump links shown.
                Case enMsgBoxStyle.FatalException
                    Me.picIcon.Image = My.Resources.msg04fatal
                    Me.Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.Fatal)
                    bIconaErrore = True
                    bCommandouExtraInfo = True

                ' The default button index is 0 unless this group names button 2 or 3, which map
                ' to indexes 1 and 2.
                Case enMsgBoxStyle.DefaultButton2
                    iDefIndex = 1

                Case enMsgBoxStyle.DefaultButton3
                    iDefIndex = 2

                Case enMsgBoxStyle.MsgBoxSetForeground
                    Me.TopMost = True

                ' These flags are recognised but change nothing, so they do not fall into Case
                ' Else.
                Case enMsgBoxStyle.SystemModal

                Case enMsgBoxStyle.MsgBoxHelp

                Case enMsgBoxStyle.MsgBoxRight

                Case enMsgBoxStyle.MsgBoxRtlReading

                Case Else
                    ' Fallback per group: in group 0 an unmatched value means a single OK button.
                    ' In group 1 it hides the icon and both dump links. In group 2 it resets the
                    ' default to the first button.
                    Select Case iCounter

                        Case 0
                            If Me.ButtonText0 = String.Empty Then
                                Me.ButtonText0 = BaseApp.GetString("OK")
                            End If
                            Me.ButtonText1 = String.Empty
                            Me.ButtonText2 = String.Empty

                            iReturns(0) = enMsgBoxResult.Ok
                        Case 1
                            Me.picIcon.Visible = False
                            bIconaErrore = False
                            bCommandouExtraInfo = False
                        Case 2
                            iDefIndex = 0
                        Case 3


                    End Select
            End Select
        Next

        'Creo lo strumento
        Dim sBut() As String = {Me.ButtonText0, Me.ButtonText1, Me.ButtonText2}

        ' Buttons 0, 1 and 2 take texts 0, 1 and 2. A button with empty text is hidden, so a
        ' two-button set leaves buttonButton2 hidden.
        For iCounter As Integer = 0 To 2

            Dim objControl As Windows.Forms.Button = Nothing

            Select Case iCounter

                Case 1
                    objControl = Me.buButton1
                Case 2
                    objControl = Me.buButton2
                Case Else
                    objControl = Me.buButton0
            End Select

            ' The cast carries the numeric value across unchanged, so each enMsgBoxResult member
            ' must equal the DialogResult it represents. In a form shown with ShowDialog, a button
            ' with a non-None DialogResult closes the form by itself.
            If Not String.IsNullOrEmpty(sBut(iCounter)) Then

                objControl.Visible = True
                objControl.Text = sBut(iCounter)

                'Assegna un valore all'oggetto controllo.
                objControl.DialogResult = CType(iReturns(iCounter), DialogResult)

                'Se si tratta dell'oggetto DefaultButton, assegna lo stato attivo.
                If iDefIndex = iCounter Then objControl.Select()

            Else
                objControl.Visible = False
            End If

        Next iCounter

        ' Positioning runs after visibility is final, because it counts only visible buttons.
        Me.priPosizionaPulsanti()

        ' These handlers are not wired with Handles; they are attached only when the link is
        ' shown. RemoveHandler on a handler that is not attached raises no error.
        Me.labLink01.Visible = bIconaErrore
        If bIconaErrore Then
            AddHandler labLink01.LinkClicked, AddressOf labLink01_LinkClicked
        Else
            RemoveHandler labLink01.LinkClicked, AddressOf labLink01_LinkClicked
        End If

        Me.labLink02.Visible = bCommandouExtraInfo
        If bCommandouExtraInfo Then
            AddHandler labLink02.LinkClicked, AddressOf labLink02_LinkClicked
        Else
            RemoveHandler labLink02.LinkClicked, AddressOf labLink02_LinkClicked
        End If

    End Sub

    ''' <summary>
    ''' Centres the visible buttons horizontally in the form. Each button reserves its width plus 8
    ''' pixels, and every button is placed at an equal share of that total. For example, with form
    ''' width 400 and two visible 75-pixel buttons: iWidth = 166, iStartPos = 117, button0.Left =
    ''' 121, button1.Left = 117 + 83 + 4 = 204.
    ''' </summary>
    Private Sub priPosizionaPulsanti()

        Dim iTotalWidth As Integer = Me.Width
        Dim iWidth As Integer = 0
        Dim iStartPos As Integer = 0
        Dim iActualLeft As Integer = 0
        Dim iButtonsVisible As Integer = 0


        If Me.buButton0.Visible Then
            iWidth = iWidth + Me.buButton0.Width + 8
            iButtonsVisible = iButtonsVisible + 1
        End If

        If Me.buButton1.Visible Then
            iWidth = iWidth + Me.buButton1.Width + 8
            iButtonsVisible = iButtonsVisible + 1
        End If

        If Me.buButton2.Visible Then
            iWidth = iWidth + Me.buButton2.Width + 8
            iButtonsVisible = iButtonsVisible + 1
        End If

        'Calcolo della posizione iniziale
        iStartPos = (iTotalWidth - iWidth) \ 2

        ' With no visible buttons the loop body never runs, so the division by iButtonsVisible
        ' cannot be by zero.
        For iCounter As Integer = 0 To iButtonsVisible - 1
            iActualLeft = iStartPos + ((iWidth \ iButtonsVisible) * iCounter) + 4
            ' The slot is chosen by loop index. The Visible checks skip a hidden button at that
            ' index, so the layout assumes visible buttons start from button0.
            Select Case iCounter

                Case 0
                    If Me.buButton0.Visible Then
                        Me.buButton0.Left = iActualLeft
                    End If

                Case 1
                    If Me.buButton1.Visible Then
                        Me.buButton1.Left = iActualLeft
                    End If

                Case 2
                    If Me.buButton2.Visible Then
                        Me.buButton2.Left = iActualLeft
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Writes a diagnostic dump to a text file and returns True on success. sFullPath is ByRef: an
    ''' empty value becomes a desktop path built from the product internal code, and on any failure
    ''' it is reset to empty and False is returned.
    ''' </summary>
    Private Function priGenerateDump(ByRef sFullPath As String) As Boolean

        Dim bReturn As Boolean = False

        Try

            ' Keeps the wait cursor for the whole dump and write; disposing the object ends it
            ' even when an exception escapes.
            Using New clWaitCursor

                'Preparo un nome file (possibilmente unico)
                If String.IsNullOrEmpty(sFullPath) Then
                    sFullPath = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, String.Concat(BaseApp.Current.ProductInternalCode, "-dump.txt"))
                End If

                'Creo un dump
                Using objDumper As New EventDumper.clEventDumper()

                    ' Two header lines naming the file and asking the user to send it; the dump
                    ' text follows after a blank line.
                    Dim sPremessaDump As String = BaseApp.GetStringFormat("Questo file ha come nome '{0}' ed è stato salvato sul desktop.", IO.Path.GetFileName(sFullPath))
                    Dim sAggiuntaDump As String = BaseApp.GetString("Si prega di inviarlo all'assistenza Jallavik. Grazie.")
                    ' CurrentLine is set before GetDump is called, so it affects the dump text
                    ' produced.
                    objDumper.CurrentLine = 4
                    Dim sDump As String = objDumper.GetDump()

                    ' Append is False, so an existing dump with the same name is overwritten; text
                    ' uses the system default code page.
                    Using objStream As New IO.StreamWriter(sFullPath, False, System.Text.Encoding.Default)

                        'Scrivo le intestazioni
                        objStream.WriteLine(sPremessaDump)
                        objStream.WriteLine(sAggiuntaDump)
                        objStream.WriteLine()

                        'Scrivo il testo sul file.
                        objStream.Write(sDump)

                    End Using

                End Using

            End Using

            bReturn = True

        Catch ex As Exception

            sFullPath = String.Empty
            bReturn = False

        End Try

        Return bReturn

    End Function

    ''' <summary>
    ''' Distinguishes closing with the window X from button clicks. Button handlers set DialogResult
    ''' before Close, so only a close that leaves it at None reports Cancel to the callback.
    ''' </summary>
    Private Sub frmMsgBox_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me.Action IsNot Nothing Then
            If CType(Me.DialogResult, DialogResult) = Windows.Forms.DialogResult.None Then
                'Immagino che sia stato premuta la 'X' di chiusura del form
                Me.Action.Invoke(Me.IDRif, enMsgBoxResult.Cancel)
            End If
        End If

    End Sub

    ''' <summary>
    ''' All layout depends on properties set before this point.
    ''' </summary>
    Private Sub frmMsgBox_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.priDisplay()
    End Sub

    Private Sub picIcon_Click(sender As Object, e As EventArgs) Handles picIcon.Click

    End Sub

    ''' <summary>
    ''' Handler for the error link: creates the dump, then tries to open a MAPI mail window with the
    ''' file attached, addressed to a fixed support recipient.
    ''' </summary>
    Private Sub labLink01_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

        Dim sFileName As String = String.Empty

        'Dare la possibilità di inviare una mail con il crash dump
        Dim bResult As Boolean = Me.priGenerateDump(sFileName)

        If bResult AndAlso Not String.IsNullOrEmpty(sFileName) Then

            Dim myMapi As New clMAPI
            Dim sClientName As String = myMapi.ClientName

            ' Reset so that a missing mail client, a thrown exception or a send-status above 1 all
            ' lead to the fallback below.
            bResult = False

            If Not String.IsNullOrEmpty(sClientName) Then
                Try

                    Dim sSubject As String = String.Format("[{0}] - Error Log {1}", BaseApp.Current.WindowsTitle, Now.ToString)
                    Dim sBody As New System.Text.StringBuilder(BaseApp.GetStringFormat("emailSubject", BaseApp.Current.PublicName))
                    sBody.AppendLine()
                    sBody.AppendLine()
                    sBody.AppendLine(BaseApp.GetString("privacy"))

                    'Se lo strumento è disponibile
                    myMapi.AddAttachment(sFileName)
                    myMapi.AddRecipientTo("assistenza@supporto.example")

                    'Chiede all'utente se deve inviare una mail
                    bResult = CInt(myMapi.SendMailPopup(sSubject, sBody.ToString)) <= 1

                Catch ex As Exception

                    bResult = False

                End Try

            End If

            ' Without a working mail path, the user gets a resource-configured link and the dump
            ' file opened through OpenURL so it can be sent by hand.
            If Not bResult Then

                'Se lo strumento non è disponibile, copia gli indirizzi e li mostra all'utente
                BaseApp.OpenURL(BaseApp.GetString("Link.3"))
                BaseApp.OpenURL(sFileName)

            End If

        End If


    End Sub
    ''' <summary>
    ''' Handler for the extra-info link: writes the dump and opens the file directly, with no mail
    ''' step.
    ''' </summary>
    Private Sub labLink02_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim sFileName As String = String.Empty

        'Dare la possibilità di inviare una mail con il crash dump
        Dim bResult As Boolean = Me.priGenerateDump(sFileName)

        If bResult AndAlso Not String.IsNullOrEmpty(sFileName) Then

            BaseApp.OpenURL(sFileName)

        End If

    End Sub

    ''' <summary>
    ''' Runs only when a callback is set. The form is hidden before the callback so the callback
    ''' cannot see it on screen, and DialogResult is set first so FormClosing does not report a
    ''' second, Cancel result.
    ''' </summary>
    Private Sub buButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buButton0.Click, buButton1.Click, buButton2.Click
        If Me.Action IsNot Nothing AndAlso sender IsNot Nothing AndAlso TypeOf sender Is Button Then

            Dim btBottone As Button = CType(sender, Windows.Forms.Button)
            Me.DialogResult = btBottone.DialogResult
            Me.Hide()

            'Execute
            Me.Action.Invoke(Me.IDRif, CType(Me.DialogResult, enMsgBoxResult))
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Acts on a prompt link by the type of its LinkData. An authorization delegate is invoked and
    ''' its result closes the form. An authorization object or any other data is shown as text in a
    ''' modal detail form. A link without data opens its Description when it begins with "http".
    ''' </summary>
    Private Sub labPrompt_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labPrompt.LinkClicked

        'Controllo se il link è da eseguire oppure no
        If e.Link IsNot Nothing AndAlso e.Link.LinkData IsNot Nothing Then

            'Held authorization
            If TypeOf e.Link.LinkData Is deleEventAuthorizationRequired Then

                ' The delegate receives IDRif, this form and the current authorization. Its
                ' result, cast numerically to DialogResult, becomes the form's result before
                ' closing.
                Dim deleHeld As deleEventAuthorizationRequired = CType(e.Link.LinkData, deleEventAuthorizationRequired)

                'Comanda l'autorizzazione
                Me.DialogResult = CType(deleHeld.Invoke(Me.IDRif, Me, Me.SecurityAuthorization), DialogResult)
                Me.Hide()
                Me.Close()

            ElseIf TypeOf e.Link.LinkData Is clAutorizzazioneUtente Then

                Dim sMsg As String = DirectCast(e.Link.LinkData, clAutorizzazioneUtente).ToHumanReadable
                Using frmInfo As New frmMsgBoxExtraInfo With {.Info = sMsg}
                    frmInfo.ShowDialog(Me)
                End Using

            Else

                Using frmInfo As New frmMsgBoxExtraInfo With {.Info = e.Link.LinkData.ToString()}
                    frmInfo.ShowDialog(Me)
                End Using

            End If

        ElseIf e.Link IsNot Nothing AndAlso e.Link.Description.StartsWith("http") Then

            BaseApp.OpenURL(e.Link.Description)

        End If

    End Sub

    ''' <summary>
    ''' Applies the application's default font to all controls at run time only, skipping the
    ''' designer.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        If Not BaseApp.DesignMode Then

            BaseApp.FixDefaultFont(Me.Controls)

            'Lasciare il codice qui: la forzatura del backcolor, a causa del fatto che la
            'proprietà è stata sovrascritta. Inserire questo codice nella sezione "InitializeComponent" potrebbe
            'non avere effetti. 
            If System.Environment.OSVersion.Version.Major <= 5 Then

                Me.BackColor = SystemColors.ButtonFace
                Me.tabPulsanti.ColumnStyles(0).Width = 0.5F
                Me.tabPulsanti.ColumnStyles(4).SizeType = SizeType.Percent
                Me.tabPulsanti.ColumnStyles(4).Width = 0.5F

            End If

        End If

    End Sub

End Class
End Namespace
