' Shows a modal dialog that runs an auto-fixer once and displays its progress and log output.
' Action stores the fixer, which hooks its progress event to the two progress bars, then shows the
' form; Load subscribes the form to the global logger, whose delegate writes log text into txtLog.
' Pressing OK calls proAction, which locks both buttons while RunFix runs, generates a message for
' the outcome and turns OK into a Close button. On failure a link saves the log to the desktop.
' FormClosed undoes the subscriptions, and Action then returns the fixer's RevisionCheck.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Framework.Data.Common.Interfaces

Namespace Data

    Public Class frmFixProgress
        Implements IAppWinStyle
        Implements IGlobalLoggerExtendedListener
        Implements IGlobalLoggerDumper
        Implements IAutoFixerProgress

#Region "Proprietà"

        Private cAutoFixer As absAutoFixer = Nothing

        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Localizable(False)>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Protected Overridable Property AutoFixer As absAutoFixer
            Get
                Return cAutoFixer
            End Get
            Set(value As absAutoFixer)
                ' Moving the progress handler from the old fixer to the new one means only the
                ' current fixer drives the bars; assigning the same instance again does nothing,
                ' so the handler is never attached twice.
                If cAutoFixer IsNot value Then
                    If cAutoFixer IsNot Nothing Then
                        RemoveHandler cAutoFixer.eProgressChanged, AddressOf patcher_ProgressChanged
                    End If
                    If value IsNot Nothing Then
                        AddHandler value.eProgressChanged, AddressOf patcher_ProgressChanged
                    End If
                    cAutoFixer = value
                End If
            End Set
        End Property

#End Region

#Region "Eventi / Azioni"

        ''' <summary>
        ''' Returns False only when RunFix returns False; it returns True when no fixer is set, when
        ''' the fix was already applied, or when RunFix succeeds.
        ''' </summary>
        Protected Overridable Function proAction() As Boolean
            Dim bOk As Boolean = True

            If AutoFixer IsNot Nothing Then
                ' With both buttons disabled, the FormClosing handler cancels any attempt to close
                ' the dialog until buOk is enabled again.
                buOk.Enabled = False
                buCancel.Enabled = False

                txtLog.Text = String.Empty

                ' Gestione della patch
                If Not (AutoFixer.Fixed) Then
                    If AutoFixer.RunFix() Then
                        ' Return value True significa che l'autofix è andato a buon fine
                        ' Usiamo un messaggio come "template" per non far risultare
                        ' utile un giro in internet per gli utenti alla ricerca di pirate patch e
                        ' alle applicazioni in generale

                        If BaseApp.Current.EventMan.Generate(351) Then
                            BaseApp.Current.EventMan.Display()
                        End If
                    Else
                        ' Return value False significa che la fix non è andata a buon fine

                        If BaseApp.Current.EventMan.Generate(352) Then
                            BaseApp.Current.EventMan.Display()
                        End If
                        bOk = False
                    End If
                End If

                ' Riabilitiamo lo scorciatoia con tasto "invio" 
                buOk.Text = BaseApp.GetString("&Chiudi")
                buOk.Enabled = True

                ' The link to save the log is shown only after a failed fix.
                labLink01.Visible = Not (bOk)

                ' From now on buOk_Click skips proAction, and the click closes the dialog with OK
                ' instead of starting the fix again.
                buOk.DialogResult = DialogResult.OK
            End If

            Return bOk
        End Function

#End Region

#Region "Shared Form Events"

        Private Sub frmFixProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            ' The logger subscription is made only when a fixer was assigned before Load, as
            ' Action does; FormClosed checks the same condition before unsubscribing.
            If Me.AutoFixer IsNot Nothing Then
                BaseApp.Current.GlobalLogger.Subscribe(Me)
            End If
        End Sub

        Private Sub frmFixProgress_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
            If Me.AutoFixer IsNot Nothing Then
                BaseApp.Current.GlobalLogger.UnSubscribe(Me)
                deleLogEventTriggeredDelegate = Nothing
                RemoveHandler AutoFixer.eProgressChanged, AddressOf patcher_ProgressChanged
            End If
        End Sub

        Private Sub frmBackupRestoreProgress_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
            If Not (buOk.Enabled) AndAlso Not (buCancel.Enabled) Then
                ' Processo in corso, impediamo la chiusura...
                e.Cancel = True
            End If
        End Sub

#End Region

#Region "Controls Events"

        Private Sub labLink01_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles labLink01.LinkClicked
            Dim bOk As Boolean = False
            ' For example, a ProductInternalCode of "ABC" gives "ABC-log.txt" in the user's
            ' Desktop folder.
            Dim sLOG As String = BaseApp.Current.ProductInternalCode & "-log.txt"
            Dim sPathToLOG As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, sLOG)

            Try
                Dim sInfo As String = BaseApp.GetStringFormat("Questo file ha come nome '{0}' ed è stato salvato sul desktop.", sLOG)
                Dim sMsg As String = BaseApp.GetString("Si prega di inviarlo all'assistenza Jallavik. Grazie.")
                ' Passing False overwrites any existing file with that name; Encoding.Default is
                ' the system's ANSI code page.
                Using objWriter As New IO.StreamWriter(sPathToLOG, False, System.Text.Encoding.Default)
                    objWriter.WriteLine(sInfo)
                    objWriter.WriteLine(sMsg)
                    objWriter.WriteLine()
                    objWriter.Write(txtLog.Text)
                End Using
                bOk = True
            Catch ex As Exception
                bOk = False

                ' The failure is logged as Critical under TargetArea, which reads back as
                ' "Autofix;Event".
                BaseApp.Current.GlobalLogger.Append(TargetArea, enGlobalLoggerSeverity.Critical, ex)
            Finally
                ' The link is hidden and the file opened only when the write succeeded, so after a
                ' failure the user can click again.
                If bOk Then
                    labLink01.Visible = False
                    BaseApp.OpenURL(sPathToLOG)
                End If
            End Try
        End Sub

        Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
            ' While DialogResult is None the click runs the fix; if no fixer is set it stays None,
            ' and the click does nothing.
            If buOk.DialogResult = DialogResult.None Then
                proAction()
            End If
        End Sub

        Private Sub patcher_ProgressChanged(sender As Object, e As EventArgs)
            ' Processing pending window messages lets the bars repaint when this event is raised
            ' during the RunFix call made from the button click.
            Application.DoEvents()

            ' Maximum is updated before Value, because a ProgressBar rejects a Value above its
            ' Maximum.
            If pro1.Maximum <> AutoFixer.ItemCount Then
                pro1.Maximum = AutoFixer.ItemCount
            End If

            If pro1.Value <> AutoFixer.ItemCurrent Then
                pro1.Value = AutoFixer.ItemCurrent
            End If

            If pro2.Value <> AutoFixer.Progress Then
                ' CInt rounds a fractional value to the nearest integer, with ties going to the
                ' even number, so 42.5 shows as 42.
                pro2.Value = CInt(AutoFixer.Progress)
            End If

            Application.DoEvents()
        End Sub

#End Region

#Region "Costruttori e Distruttori"

        Public Sub New()
            ' Questa chiamata è richiesta dal progettista.
            InitializeComponent()

            ' Il default non va bene, per cui lo resettiamo
            Me.buOk.DialogResult = DialogResult.None

            ' The getter appends ";Event", so this area reads back as "Autofix;Event".
            Me.TargetArea = "Autofix"

            If Not (BaseApp.DesignMode) Then
                BaseApp.FixDefaultFont(Me.Controls)

                If BaseApp.Current.ThemeMan IsNot Nothing Then
                    BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                End If

                ' The log delegate is created only outside design mode, so in the designer
                ' LogEventTriggeredDelegate stays Nothing.
                Me.deleLogEventTriggeredDelegate =
                Sub(sender, e)
                    Application.DoEvents()

                    ' A negative IndexPosition appends the text; otherwise it is inserted at that
                    ' character offset, so 0 puts it at the start of the log.
                    If e.IndexPosition < 0 Then
                        txtLog.AppendText(e.Text)
                    Else
                        txtLog.Text = txtLog.Text.Insert(e.IndexPosition, e.Text)
                    End If

                    Application.DoEvents()
                End Sub

            End If
        End Sub

#End Region

#Region "IAutoFixerProgress Members"

        ''' <summary>
        ''' ShowDialog blocks until the dialog closes, so RevisionCheck is read only after the fix
        ''' has run or the user has closed the form.
        ''' </summary>
        Public Function Action(cAutoFixer As absAutoFixer) As Integer Implements IAutoFixerProgress.Action
            Me.AutoFixer = cAutoFixer
            Me.ShowDialog()

            Return Me.AutoFixer.RevisionCheck
        End Function

#End Region

#Region "Implementazione IGlobalLoggerListener"

        Public ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
            Get
                ' No handler is offered for the log-cleared notification, so txtLog keeps its
                ' text.
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
            Get
                ' Follows whatever threshold the global logger currently uses, so no separate
                ' threshold is stored here.
                Return BaseApp.Current.GlobalLogger.MinimalSeverity
            End Get
        End Property

        Private sTargetArea As String = String.Empty

        Public Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
            Get
                Return sTargetArea & ";Event"
            End Get
            Protected Set(value As String)
                sTargetArea = value
            End Set
        End Property

        Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing
        Public ReadOnly Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
            Get
                Return deleLogEventTriggeredDelegate
            End Get
        End Property

#End Region

#Region "Implementazione IGlobalLoggerDumper"

        Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
            Get
                ' With the default area this gives a title like "Autofix;Event - " followed by the
                ' severity's enum name.
                Return String.Format("{0} - {1}", Me.TargetArea, Me.MinimalSeverity)
            End Get
        End Property

        Public ReadOnly Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
            Get
                Return txtLog.Text
            End Get
        End Property

        Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
            Get
                ' panTitolo is the only control handed back as a title control.
                Return New Control() {panTitolo}
            End Get
        End Property

#End Region

    End Class
End Namespace
